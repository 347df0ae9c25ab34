' Lists host oppositions (rows of TSF_Opposition joined to hosts) for one establishment and lets
' the user add, delete, purge expired ones and print them. Changing any filter (establishment,
' application, usage, provenance, period, host filter) clears the result grid and reloads the
' reason list grdOppositionRaison from the same criteria. The full opposition query runs only when
' Apply is pressed, and the Apply button stays hidden until the grid is cleared again. Adding goes
' through a dialog and one transaction with one insert per chosen host, then shows a report;
' printing writes the grid data, in grid sort order, to an XML file read by a Crystal form.
' ChargeFeuille fills the combos, period and filter that every query reads.
Option Explicit On

Imports System.IO
Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows.Forms

Imports VELRELIA.Global
Imports VELRELIA.Affichage
Imports VELRELIA.ControlsLook

Imports VELRELIA.Forms

Imports VELRELIA.Threads

Imports VELRELIA.Crystal

Imports VELRELIA.TSAcces

Imports VELRELIA.Database

Public Class frmOpposition : Inherits VELRELIA.Forms.FormTS

    ''' <summary>
    ''' rmMessage supplies dialog texts, rmLibelle the grid captions, rmMode and rmUsage the labels
    ''' baked into SQL CASE expressions, and rmErreur the lines written to the report.
    ''' </summary>
    Private rmMessage As New System.Resources.ResourceManager("VELRELIA.Ressources.Message_TSGlobal", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private rmLibelle As New System.Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSGlobal", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private rmMode As New System.Resources.ResourceManager("VELRELIA.Ressources.Mode", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private rmUsage As New System.Resources.ResourceManager("VELRELIA.Ressources.Usage", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private rmErreur As New System.Resources.ResourceManager("VELRELIA.Ressources.Rapport", GetType(VELRELIA.Ressources.Ressources).Assembly)

    ''' <summary>
    ''' Defaults to fTS; setting it also rebuilds the host filter so the filter file follows the
    ''' application.
    ''' </summary>
    Private _Appli As Appli = Appli.fTS
    Public Property Appli() As Appli
        Get
            Return _Appli
        End Get
        Set(ByVal value As Appli)
            _Appli = value
            InitFilter()
        End Set
    End Property

#Region "Evénements"

    Private Sub frmOpposition_Ferme() Handles Me.Ferme
        Me.Close()
    End Sub

    ' Selection d'un etablissement
    Private Sub cboEtab_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboEtab.RowSelected
        ' A new establishment clears the results and reloads the reason list for that
        ' establishment.
        InitGrid()
    End Sub

    ' Selection d'une application
    Private Sub cboAppli_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboAppli.RowSelected
        Dim ListeUsage As Infragistics.Win.ValueList = Nothing
        ' This local Appli shadows the form property; it only holds the combo value as the enum.
        Dim Appli As Appli = CInt(cboAppli.Value)

        ' "All applications" has no usage list, so the usage combo is emptied, and provenance is
        ' forced to -1, which both queries read as no provenance condition.
        If Appli = Appli.fTous Then
            ' Initialisation de la combo des usages
            cboUsage.Items.Clear()

            ' Initialisation de la combo des Modes de Génération
            cboProvenance.Value = -1
            cboProvenance.Enabled = False
        Else
            ' Provenance is only meaningful for fTS; for other applications it is disabled and
            ' reset to -1 on the next line.
            cboProvenance.Enabled = CInt(cboAppli.Value) = Appli.fTS

            ' Initialisation de la combo des Modes de Génération
            cboProvenance.Value = IIf(cboProvenance.Enabled, cboProvenance.Value, -1)

            ' Initialisation de la combo des usages
            ListeUsage = VELRELIA.Global.Liste.ListeUsage(CType(CInt(cboAppli.Value), Appli))

            ' An "all usages" entry is only worth adding when the application has more than one
            ' usage.
            If ListeUsage.ValueListItems.Count > 1 Then
                ListeUsage.ValueListItems.Add(Usage.Tous, CStr(rmUsage.GetObject(CStr(Usage.Tous))))
            End If
            cboUsage.Items.Clear()

            VELRELIA.Global.Controls.RempliCombo(ListeUsage, cboUsage)
            ' fTS opens on the Visiteur usage; other applications open on the first listed usage.
            If cboUsage.Items.Count > 0 Then
                If CInt(cboAppli.Value) = Appli.fTS Then
                    cboUsage.Value = CInt(Usage.Visiteur)
                Else
                    cboUsage.SelectedIndex = 0
                End If
            End If
        End If

        InitGrid()
    End Sub

    ''' <summary>
    ''' Each filter handler calls InitGrid, so any change invalidates the displayed oppositions
    ''' until Apply is pressed again.
    ''' </summary>
    Private Sub cboUsage_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboUsage.ValueChanged
        InitGrid()
    End Sub

    Private Sub cboProvenance_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboProvenance.ValueChanged
        InitGrid()
    End Sub

    Private Sub tsPeriode_ValueChanged() Handles tsPeriode.ValueChanged
        InitGrid()
    End Sub

    ' La sélection de l'hôte à changé
    Private Sub filterHote_SelectChanged() Handles filterHote.SelectChanged
        InitGrid()
    End Sub

    ''' <summary>
    ''' Ticking reasons clears the results but does not reload the reason list, which would rebuild
    ''' the very rows being ticked.
    ''' </summary>
    Private Sub grdOppositionRaison_SelectChange() Handles grdOppositionRaison.SelectChange
        InitGrid(False)
    End Sub

    Private Sub cmdAppliquer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAppliquer.Click
        ' Apply is hidden once results are loaded; grdOpposition_Cleared shows it again whenever
        ' InitGrid empties the grid, so the button marks stale results.
        SelectListeOpposition()
        cmdAppliquer.Visible = False
    End Sub
    Private Sub grdOpposition_Cleared() Handles grdOpposition.Cleared
        cmdAppliquer.Visible = True
    End Sub


    Private Sub BoutonsOpposition_AjouterClick() Handles BoutonsOpposition.AjouterClick
        ' The dialog receives the current establishment and application and returns the chosen
        ' host ids, dates, reason, usage and bornes mask.
        Dim FormHote As New frmHoteOpposition

        FormHote.Etab_Id = CInt(cboEtab.Value)
        FormHote.Appli = _Appli
        BoutonsOpposition.Cancel = True
        If FormHote.ShowDialog() = DialogResult.OK Then
            Dim ValeurList() As String
            Dim fRapport As frmRapport

            Dim i As Integer

            ' Valeur is a comma-separated list of host ids, each converted with CInt; for example
            ' "12,15" produces two inserts with the same dates and reason.
            ValeurList = FormHote.Valeur.Split(CChar(","))

            ' The shared report is emptied so it only lists the oppositions created by this batch.
            Rapport.Clear()

            'Ouverture de la base
            If BDD.Open() = False Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

            ElseIf BDD.BeginTransaction(False) = False Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

            Else
                ' All inserts share one transaction; InsertOpposition shows its own error message
                ' and returns, so the loop carries on and the commit is still attempted
                ' afterwards.
                For i = 0 To ValeurList.Length - 1
                    InsertOpposition(CInt(ValeurList(i)), CInt(FormHote.Appli_Id), FormHote.DateDebut, FormHote.DateFin, FormHote.Raison, CInt(FormHote.Usage), FormHote.Borne)
                Next


                If BDD.CommitTransaction(False) = False Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

                ElseIf BDD.Close() = False Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    ' The list is reloaded only after a successful commit and close, then the
                    ' report of inserted hosts is displayed.
                    SelectListeOpposition()
                    fRapport = New frmRapport
                    fRapport.AfficheRapport(Rapport)
                End If
            End If
            ' Restores the normal cursor on every path once the dialog returned OK.
            Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(Curseurs.Defaut)
        End If
    End Sub

    Private Sub BoutonsOpposition_SupprimerClick() Handles BoutonsOpposition.SupprimerClick
        Dim Texte As String

        If grdOpposition.Selected.Rows.Count > 0 Then
            ' A single selected row names the host in the question; several rows use the
            ' [NBOPPOSITION] placeholder, replaced by the count, for example 3.
            If grdOpposition.Selected.Rows.Count = 1 Then
                Texte = rmMessage.GetString(Me.Name & ".MsgBoxSuppr1Opposition")
                Texte &= grdOpposition.Selected.Rows(0).Cells("Hote_Elenom").Text & " "
                Texte &= grdOpposition.Selected.Rows(0).Cells("Hote_Elepre").Text & " ?"
            Else
                Texte = rmMessage.GetString(Me.Name & ".MsgBoxSupprNOpposition").Replace("[NBOPPOSITION]", grdOpposition.Selected.Rows.Count.ToString)
            End If

            If MessageBox.Show(Texte, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.Yes Then
                DeleteOpposition()
            End If
        Else
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectOpposition"), Application.ProductName, MessageBoxButtons.OK)
        End If
    End Sub

    Private Sub cmdImprimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimer.Click
        ' Printing runs Impression through the shared processing mechanism, showing progress on
        ' the main window's progress bar.
        StartTraitement(AddressOf Impression, fMain.ProgressBar)
    End Sub

    Private Sub cmdNettoyerOpposition_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNettoyerOpposition.Click
        ' Purging only runs after a Yes answer and acts on the rows currently shown in the grid.
        If MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxNettoyerOpposition"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            NettoyerOpposition()
        End If
    End Sub

#End Region
#Region "Traitement"

    ''' <summary>
    ''' bInitRaison is False only when the change comes from the reason grid itself, so its ticks
    ''' are not reset.
    ''' </summary>
    Private Sub InitGrid(Optional ByVal bInitRaison As Boolean = True)
        grdOpposition.Clear()
        ' Deletion stays disabled until SelectListeOpposition loads rows again.
        BoutonsOpposition.Suppression = False

        If bInitRaison Then SelectListeOppositionRaison()
    End Sub

    Private Sub SelectListeOppositionRaison()
        Dim sRequete As String
        ' bSelect is True when every reason row was ticked (and there was at least one); then
        ' every reloaded row is ticked, so "all reasons" survives new reasons appearing.
        ' ArraySelect is cloned before Charger replaces the rows.
        Dim bSelect As Boolean = grdOppositionRaison.NbSelect > 0 AndAlso grdOppositionRaison.NbSelect = grdOppositionRaison.Rows.Count
        Dim ArraySelect As ArrayList = CType(grdOppositionRaison.ValeurArray.Clone, ArrayList)

        sRequete = String.Empty

        ' The Id column wraps each reason in single quotes with ||, e.g. ABC becomes 'ABC';
        ' SelectListeOpposition strips those two characters back off before building its IN list.
        sRequete = "  SELECT DISTINCT '''' || Opposition_Raison || '''' AS Id, Opposition_Raison AS Raison_Lib"
        sRequete &= " FROM TSF_Opposition"
        sRequete &= "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = TSF_Opposition.Hote_Id"
        sRequete &= "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id"

        sRequete &= " WHERE TSF_Hote.Etab_Id = " & cboEtab.Value

        ' Keeps oppositions overlapping the period: for 01/03 to 31/03 the start must be before
        ' 01/04 and the end on or after 01/03, or absent. The condition is skipped when either
        ' period date is unset.
        If tsPeriode.DateDebut <> Nothing AndAlso tsPeriode.DateFin <> Nothing Then
            ' Les Oppositions actives à une certaines periode
            sRequete &= "	AND TSF_Opposition.Opposition_Debut < " & Conversion.Convert.ToDateBDD(tsPeriode.DateFin.AddDays(1).ToString) & " "
            sRequete &= "	AND (TSF_Opposition.Opposition_Fin >= " & Conversion.Convert.ToDateBDD(tsPeriode.DateDebut.ToString) & " "
            sRequete &= "		OR TSF_Opposition.Opposition_Fin IS Null) "
        End If

        ' fTous means no application condition.
        If cboAppli.Value IsNot Nothing AndAlso CInt(cboAppli.Value) <> Appli.fTous Then
            sRequete &= " AND TSF_Opposition.Appli_Id = " & CInt(cboAppli.Value)
        End If

        If cboUsage.Value IsNot Nothing AndAlso CType(cboUsage.Value, Usage) <> Usage.Tous Then
            sRequete &= " AND TSF_Opposition.Opposition_Usage = " & CInt(cboUsage.Value)
        End If

        ' Without a custom host filter, deleted, hidden and blocked hosts are excluded, Elecom2
        ' hosts too when the UseStagiaire parameter is off, and hosts of outgoing divisions unless
        ' bVisuDivisionSortante is set; hosts with no division are kept.
        If Not filterHote.Checked Then
            sRequete &= " AND TSF_Hote.Hote_Supprime = False"
            sRequete &= " AND TSF_Hote.Hote_Cache = False"
            sRequete &= " AND TSF_Hote.Hote_Fiche_Bloque = False"

            If CBool(ListParametre.Item("UseStagiaire").Parametre_Valeur) = False Then
                sRequete &= " AND TSF_Hote.Hote_Elecom <> " & CInt(Elecom.Elecom2) & " "
            End If
            If ConfigTS.Value("bVisuDivisionSortante", False) = False Then
                sRequete &= " AND ((TSF_Hote.Division_Id IS NOT Null "
                sRequete &= "	AND TSF_Division.Division_Sortante = False) "
                sRequete &= "	OR TSF_Hote.Division_Id IS Null) "
            End If
        Else
            ' Ficher choisit par l'utilisateur
            sRequete &= filterHote.WhereValue
        End If

        ' -1 is the "all provenances" entry added by GetListOppositionGenererPar.
        If cboProvenance.Value <> -1 AndAlso cboProvenance.Value IsNot Nothing Then
            sRequete &= " AND Opposition_Generer_Par = " & CInt(cboProvenance.Value)
        End If
        sRequete &= " ORDER BY Opposition_Raison "


        ' Charger runs the query and captions the columns from rmLibelle using the form name as
        ' key prefix.
        grdOppositionRaison.Charger(sRequete, Me.Name, rmLibelle)

        ' Restores the ticks saved before reloading, either on every row or only on rows whose Id
        ' matches a previously ticked value.
        For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In grdOppositionRaison.Rows
            If bSelect Then
                row.Cells("B_SELECT").Value = True
            Else
                For Each v In ArraySelect
                    If row.Cells("Id").Value = v.ToString Then row.Cells("B_SELECT").Value = True
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Builds and runs the full opposition query from the same filters as the reason list plus the
    ''' ticked reasons, binds the result and enables the buttons that need rows.
    ''' </summary>
    Private Sub SelectListeOpposition()
        Dim DS As New DataSet
        Dim iAppli As Integer
        Dim sRequete As String
        Dim Valeur As String

        Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(Curseurs.Sablier)

        sRequete = " SELECT TSF_Opposition.Opposition_Id, TSF_Opposition.Hote_Id,"
        sRequete &= "   TSF_Hote.Etab_Id, Hote_EleNom, Hote_ElePre, Hote_Carte,"
        sRequete &= "   TSF_Division.Division_DivCod, TSF_Regime.Regime_Lib,"
        sRequete &= "   TSF_Opposition.Appli_Id,"
        sRequete &= " 	TSF_Opposition.Opposition_Usage, TSF_Opposition.Opposition_Debut, TSF_Opposition.Opposition_Fin,"
        sRequete &= "	TSF_Opposition.Opposition_Raison, TSF_Opposition.Opposition_Borne,"
        sRequete &= "   TSF_Hote.Hote_Elecom As Hote_Elecom_Id, Hote_EleCom, TSF_Appli.Appli_Lib, "
        sRequete &= " CASE TSF_Hote.Hote_Mode"
        ' Hote_Mode is translated in SQL: one WHEN per integer from Mode.HoteTSF to Mode.HoteTSA,
        ' each labelled from rmMode keyed by the number as text.
        For iAppli = CInt(Mode.HoteTSF) To CInt(Mode.HoteTSA)
            sRequete &= "	WHEN " & iAppli & " THEN '" & rmMode.GetString(CStr(iAppli)) & "' "
        Next
        sRequete &= " END AS Hote_Mode, "
        sRequete &= " CASE TSF_Opposition.Opposition_Usage "
        ' Same technique for usages: every Usage enum value gets a WHEN with its rmUsage label;
        ' iAppli is reused as an Integer loop variable over the enum values.
        For Each iAppli In System.Enum.GetValues(GetType(Usage))
            sRequete &= " WHEN " & iAppli & " THEN '" & rmUsage.GetString(CStr(iAppli)) & "' "
        Next
        sRequete &= "END AS Opposition_Usage_Lib,"
        sRequete &= " Opposition_Generer_Par "
        sRequete &= " FROM TSF_Hote"
        sRequete &= "	INNER JOIN TSF_Opposition ON TSF_Hote.Hote_Id = TSF_Opposition.Hote_Id"
        sRequete &= "	INNER JOIN TSF_Appli ON TSF_Opposition.Appli_Id = TSF_Appli.Appli_Id"
        sRequete &= "	LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id"
        sRequete &= "	LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id"
        ' Deleted hosts are excluded whatever the host filter says.
        sRequete &= " WHERE TSF_Hote.Hote_Supprime = False "

        ' Stagiaire a l'étranger
        If CBool(ListParametre.Item("UseStagiaire").Parametre_Valeur) = False Then
            sRequete &= " AND TSF_Hote.Hote_Elecom <> " & CInt(Elecom.Elecom2) & " "
        End If
        If ConfigTS.Value("bVisuDivisionSortante", False) = False Then
            sRequete &= " AND (TSF_Division.Division_Sortante = False "
            sRequete &= "	OR TSF_Hote.Division_Id IS Null) "
        End If
        ' A value of 0 skips the application condition.
        If cboAppli.Value IsNot Nothing AndAlso CInt(cboAppli.Value) <> 0 Then
            sRequete &= " AND TSF_Opposition.Appli_Id = " & CInt(cboAppli.Value)
        End If
        If cboUsage.Value IsNot Nothing AndAlso CType(cboUsage.Value, Usage) <> Usage.Tous Then
            sRequete &= " AND TSF_Opposition.Opposition_Usage = " & CInt(cboUsage.Value)
        End If

        sRequete &= "	AND TSF_Hote.Etab_Id = " & cboEtab.Value & " "
        ' Unlike the reason list, the period overlap condition is applied unconditionally here,
        ' with the same day-after-end bound.
        sRequete &= "	AND TSF_Opposition.Opposition_Debut < " & Conversion.Convert.ToDateBDD(tsPeriode.DateFin.AddDays(1).ToString) & " "
        sRequete &= "	AND (TSF_Opposition.Opposition_Fin >= " & Conversion.Convert.ToDateBDD(tsPeriode.DateDebut.ToString) & " "
        sRequete &= "		OR TSF_Opposition.Opposition_Fin IS Null) "

        If Not filterHote.Checked Then
            sRequete &= " AND TSF_Hote.Hote_Supprime = False"
            sRequete &= " AND TSF_Hote.Hote_Cache = False"
            sRequete &= " AND TSF_Hote.Hote_Fiche_Bloque = False"

            If CBool(ListParametre.Item("UseStagiaire").Parametre_Valeur) = False Then
                sRequete &= " AND TSF_Hote.Hote_Elecom <> " & CInt(Elecom.Elecom2) & " "
            End If
            If ConfigTS.Value("bVisuDivisionSortante", False) = False Then
                sRequete &= " AND ((TSF_Hote.Division_Id IS NOT Null "
                sRequete &= "	AND TSF_Division.Division_Sortante = False) "
                sRequete &= "	OR TSF_Hote.Division_Id IS Null) "
            End If
        Else
            ' Ficher choisit par l'utilisateur
            sRequete &= filterHote.WhereValue
        End If

        If cboProvenance.Value <> -1 Then
            sRequete &= " AND Opposition_Generer_Par = " & CInt(cboProvenance.Value)
        End If
        ' When reasons are ticked, each Id like 'ABC' is cut to ABC by Substring(1, length - 2)
        ' and re-quoted by ToTxtBDD; with none ticked, no reason condition is added and every
        ' reason is listed.
        If grdOppositionRaison.Valeur.Length > 0 Then
            Valeur = ""
            For iAppli = 0 To grdOppositionRaison.ValeurArray.Count - 1
                If Valeur.Length > 0 Then Valeur &= ","
                Valeur &= Conversion.Convert.ToTxtBDD(grdOppositionRaison.ValeurArray.Item(iAppli).ToString.Substring(1, grdOppositionRaison.ValeurArray.Item(iAppli).ToString.Length - 2))
            Next
            sRequete &= " AND TSF_Opposition.Opposition_Raison IN (" & Valeur & ") "
        End If
        ' Rows come grouped by application, then by start date; EditionOpposition only reorders
        ' them if the user sorted the grid.
        sRequete &= " ORDER BY TSF_Opposition.Appli_Id, TSF_Opposition.Opposition_Debut "

        ' On a query error the method returns before binding, leaving the grid empty.
        If Not BDD.ExecuteSelect(sRequete, "EditionOpposition", DS) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' BeginUpdate and EndUpdate wrap binding and layout changes so the grid redraws once.
        grdOpposition.BeginUpdate()
        grdOpposition.DataSource = DS
        grdOpposition.DataBind()
        ModifGridOpposition()
        grdOpposition.EndUpdate()
        BoutonsOpposition.Suppression = (grdOpposition.Rows.Count > 0)
        cmdImprimer.Enabled = (grdOpposition.Rows.Count > 0)
        cmdNettoyerOpposition.Enabled = (grdOpposition.Rows.Count > 0)

        ' Apply stays visible when the query returned nothing, so the user can retry after
        ' changing filters.
        cmdAppliquer.Visible = grdOpposition.Rows.Count = 0

        Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(Curseurs.Defaut)
    End Sub

    ''' <summary>
    ''' Lays out the freshly bound grid: captions, hidden technical columns, date and list editors,
    ''' widths, and one unbound column per borne position.
    ''' </summary>
    Private Sub ModifGridOpposition()
        Dim Bande As Infragistics.Win.UltraWinGrid.UltraGridBand
        Dim Col As Infragistics.Win.UltraWinGrid.UltraGridColumn

        Dim i As Integer

        Bande = grdOpposition.Bands(0)

        For Each Col In Bande.Columns
            ' Captions come from rmLibelle under the key FormName.ColumnKey.
            Col.Header.Caption = rmLibelle.GetString(Me.Name & "." & Col.Key)
        Next

        Bande.Columns("Hote_Id").Hidden = True
        Bande.Columns("Etab_Id").Hidden = True
        Bande.Columns("Opposition_Id").Hidden = True
        Bande.Columns("Opposition_Borne").Hidden = True
        Bande.Columns("Hote_Mode").Hidden = True
        Bande.Columns("Hote_Elecom").Hidden = True
        Bande.Columns("Hote_Elecom_Id").Hidden = True

        Bande.Columns("Opposition_Usage").Hidden = True
        ' The usage label column is hidden when one specific usage is chosen, since every row
        ' would show the same value; the application label follows the same rule on the next
        ' lines.
        Bande.Columns("Opposition_Usage_Lib").Hidden = (cboUsage.Text.Trim <> "" AndAlso cboUsage.Value <> Usage.Tous)
        Bande.Columns("Appli_Id").Hidden = True
        Bande.Columns("Appli_Lib").Hidden = (cboAppli.Text.Trim <> "" AndAlso cboAppli.Value <> Appli.fTous)
        ' The provenance column is only shown when all provenances (-1) are listed.
        Bande.Columns("Opposition_Generer_Par").Hidden = (cboProvenance.Value <> -1)

        Bande.Columns("Opposition_Debut").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownCalendar
        Bande.Columns("Opposition_Debut").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
        Bande.Columns("Opposition_Debut").MaskInput = "dd/mm/yy"
        Bande.Columns("Opposition_Debut").MaskDataMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        Bande.Columns("Opposition_Debut").MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals

        Bande.Columns("Opposition_Fin").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownCalendar
        Bande.Columns("Opposition_Fin").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
        Bande.Columns("Opposition_Fin").MaskInput = "dd/mm/yy"
        Bande.Columns("Opposition_Fin").MaskDataMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        Bande.Columns("Opposition_Fin").MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals


        Bande.Columns("Opposition_Usage").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
        Bande.Columns("Opposition_Usage").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate

        Bande.Columns("Opposition_Generer_Par").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
        Bande.Columns("Opposition_Generer_Par").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
        ' The value list turns stored provenance codes into their resource labels in the cells.
        Bande.Columns("Opposition_Generer_Par").ValueList = GetListOppositionGenererPar()

        grdOpposition.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Free
        Bande.Columns("Appli_Id").Width = 80
        Bande.Columns("Opposition_Debut").Width = 75
        Bande.Columns("Opposition_Fin").Width = 75

        Bande.Columns("Opposition_Usage").Width = 180
        Bande.Columns("Opposition_Raison").Width = 200

        ' Removes the borne columns added by the previous load so repeated loads do not add them
        ' twice.
        Bande.Columns.ClearUnbound()

        Dim iAppli As Integer
        Dim nbBornesMax As Integer
        Dim CK As String
        Dim CB As String
        Dim val As String

        ' The number of borne columns is the largest borne count among the applications in
        ' ListAppliOpposition; columns are keyed Bornes1..BornesN and captioned B1..BN.
        nbBornesMax = VELRELIA.Global.Data.GetNbBorneMax(ListAppliOpposition)
        If nbBornesMax > 0 Then
            For i = 1 To nbBornesMax
                CK = "Bornes" & i.ToString
                CB = "B" & i.ToString

                Bande.Columns.Add(CK, CB)
                Bande.Columns(Bande.Columns.Count - 1).DataType = GetType(System.String)

                Bande.Columns(CK).Width = 30

            Next
        End If

        For Each Lig As Infragistics.Win.UltraWinGrid.UltraGridRow In grdOpposition.Rows
            If nbBornesMax > 0 Then
                For i = 1 To nbBornesMax
                    val = "Bornes" & i.ToString
                    ' Each borne cell takes the IsBitTrue test of the Opposition_Borne mask at
                    ' position i.
                    Lig.Cells(val).Value = Conversion.Convert.IsBitTrue(CInt(Lig.Cells("Opposition_Borne").Value), i)
                Next
            End If

            ' A null application id becomes 0, which AfficheBornesOpposition treats as an
            ' application with no bornes.
            iAppli = CInt(IIf(IsDBNull(Lig.Cells("Appli_Id").Value), 0, Lig.Cells("Appli_Id").Value))
            AfficheBornesOpposition(iAppli, Lig)
        Next

        ' Extended selection allows several rows to be selected for deletion.
        Bande.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Extended
        ' Commits the cell values set in code above.
        grdOpposition.UpdateData()
    End Sub

    ''' <summary>
    ''' Gives each unbound borne cell of a row its editor: positions up to the application's
    ''' Appli_Nb_Bornes_Used become centred check boxes showing the mask bit, later positions become
    ''' blank text. For example with 4 borne columns and an application using 2, B1 and B2 are check
    ''' boxes and B3 and B4 stay empty.
    ''' </summary>
    Private Sub AfficheBornesOpposition(ByVal Appli_Id As Integer, ByVal row As Infragistics.Win.UltraWinGrid.UltraGridRow)
        Dim nbBornes As Integer
        Dim i, NoBorne As Integer

        If Appli_Id <> 0 Then
            nbBornes = ListAppli.Item(Appli_Id).Appli_Nb_Bornes_Used
        End If

        ' Unbound columns sit after every bound column, because ModifGridOpposition adds them
        ' after binding, so indexes from BoundColumnsCount upward are exactly the borne columns; i
        ' counts them from 1.
        For NoBorne = grdOpposition.Bands(0).Columns.BoundColumnsCount To grdOpposition.Bands(0).Columns.Count - 1
            Dim editor As New Infragistics.Win.UltraWinEditors.DefaultEditorOwnerSettings


            i += 1
            If i > nbBornes Then
                editor.DataType = GetType(System.String)

                Dim oWithEdit As New Infragistics.Win.EditorWithText(New Infragistics.Win.UltraWinEditors.DefaultEditorOwner(editor))
                row.Cells(NoBorne).Editor = oWithEdit

                row.Cells(NoBorne).Value = ""
            Else
                editor.DataType = GetType(System.Boolean)

                Dim oCheckEdit As New Infragistics.Win.CheckEditor(New Infragistics.Win.UltraWinEditors.DefaultEditorOwner(editor))
                oCheckEdit.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter

                ' A null mask shows every used borne unchecked.
                If Not IsDBNull(row.Cells("Opposition_Borne").Value) Then
                    row.Cells(NoBorne).Value = Conversion.Convert.IsBitTrue(CInt(row.Cells("Opposition_Borne").Value), i)
                Else
                    row.Cells(NoBorne).Value = False
                End If
                row.Cells(NoBorne).Editor = oCheckEdit
            End If
        Next
    End Sub

    ''' <summary>
    ''' Deletes every selected opposition in one statement and reloads the list on success.
    ''' </summary>
    Private Sub DeleteOpposition()
        Dim Requete As String

        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow

        ' Curseur sablier
        Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(Curseurs.Sablier)

        Dim RechercheValue As String = ""
        ' Builds the IN list from the selected rows' ids, for example rows 7 and 9 give "7, 9".
        For Each row In grdOpposition.Selected.Rows
            If RechercheValue <> "" Then RechercheValue &= ", "
            RechercheValue &= row.Cells("Opposition_Id").Text
        Next

        Requete = "DELETE "
        Requete &= "FROM TSF_Opposition "
        Requete &= "WHERE Opposition_Id IN (" & RechercheValue & ") "

        If BDD.ExecuteDelete(Requete) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            SelectListeOpposition()
        End If

        Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(Curseurs.Defaut)

    End Sub

    ''' <summary>
    ''' Returns the grid's data in the order the user sees it, so the printed report matches the
    ''' screen.
    ''' </summary>
    Private Function EditionOpposition() As DataSet
        Dim DS As DataSet
        Dim DSOppo As DataSet = CType(grdOpposition.DataSource, DataSet)
        DS = New DataSet

        Dim Ligne() As DataRow
        Dim Str As String
        Dim R As DataRow

        Str = " ASC"

        ' Clonage de la  la Table
        DS = CType(grdOpposition.DataSource, DataSet).Clone()

        If grdOpposition.Bands(0).SortedColumns.Count > 0 Then
            If grdOpposition.Bands(0).SortedColumns.Item(0).SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending Then
                Str = " DESC"
            End If

            ' Importation des ligne dans l'ordre de la grid
            Ligne = DSOppo.Tables(0).Select("", grdOpposition.Bands(0).SortedColumns.Item(0).Key.ToLower & Str & ", Hote_Elenom" & Str & ", Hote_Elepre" & Str)
            For Each R In Ligne
                DS.Tables(0).ImportRow(R)
            Next

            Return DS
        End If

        ' Without a grid sort, the bound DataSet is returned as is, in query order.
        Return CType(grdOpposition.DataSource, DataSet)
    End Function

    ''' <summary>
    ''' Builds the provenance list from every OppositionGenererPar value, labelled from resources
    ''' keyed by the number as text, plus a final -1 entry used as "all".
    ''' </summary>
    Private Function GetListOppositionGenererPar() As Infragistics.Win.ValueList
        Dim Liste As New Infragistics.Win.ValueList
        Dim rm As New System.Resources.ResourceManager("VELRELIA.Ressources.OppositionGenererPar", GetType(VELRELIA.Ressources.Ressources).Assembly)
        Dim i As Integer

        Dim bMontrer As Boolean = True

        For Each i In System.Enum.GetValues(GetType(OppositionGenererPar))

            bMontrer = True

            ' The Panier provenance is only offered when the fEnfant application is active.
            If i = OppositionGenererPar.Panier Then
                bMontrer = ListAppli.Item(Appli.fEnfant).IsActivate
            End If

            If bMontrer Then
                Liste.ValueListItems.Add(i, rm.GetString(i.ToString))
            End If

        Next

        Liste.ValueListItems.Add(-1, rm.GetString("-1"))

        Return Liste
    End Function

    ''' <summary>
    ''' Runs as the processing callback: gathers the sorted data, title and filter text, writes them
    ''' to an XML file and opens the Crystal viewer on it.
    ''' </summary>
    Private Sub Impression()
        Dim Sel As String = String.Empty
        Dim Table As DataSet
        Dim Titre As String = Variables.EditionDir & "\"
        Dim Condition As String = ""

        Dim Parametre As New Hashtable
        Dim EtatId As Integer

        Table = New DataSet

        Parametre.Add("bUseStagiaire", CBool(ListParametre.Item("UseStagiaire").Parametre_Valeur))

        Table = EditionOpposition()

        ' EtatId is passed to PrintEtat and also names the XML file, giving EditionDir\5004.xml.
        EtatId = 5004

        Sel = "LISTE DES HOTES EN OPPOSITION" & Chr(13) & Chr(10)

        ' The application and usage names are added under the title only when both combos hold
        ' positive values.
        If cboAppli.Value > 0 And cboUsage.Value > 0 Then
            Sel &= cboAppli.Text.ToUpper & " - " & cboUsage.Text.ToUpper
        End If


        ' The host filter's readable text is printed as the report condition.
        Condition = filterHote.WhereValueToText

        'Verification de l'annulation
        If TraitementAnnule Then
            Exit Sub
        End If
        ' Chemin de l'Etat
        Titre = Titre & EtatId.ToString & ".xml"

        ' Aucune donnée
        If Table Is Nothing OrElse Table.Tables(0).Rows.Count = 0 Then
            StopTraitement()
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Try

            ' Cancellation is turned off before writing the file and opening the viewer.
            StopAnnulation()
            ' Si le fichier existe alors le supprimer
            If File.Exists(Titre) Then File.Delete(Titre)
            ' Le fichier XML
            Table.WriteXml(Titre, XmlWriteMode.WriteSchema)

            ' Le Formulaire de Crystal Report
            Dim FormCrystal As New frmCrystal

            FormCrystal.PrintEtat(EtatId, CInt(cboEtab.Value), Sel, Condition, Parametre)

            ' Processing is stopped before the modal viewer opens so progress ends while the
            ' report is displayed.
            StopTraitement()
            FormCrystal.ShowDialog()
            FormCrystal.Dispose()
        Catch Ex As Exception
            StopTraitement()
            MessageBox.Show(Ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts one opposition inside the caller's transaction and, on success, adds a report line
    ''' naming the host; failures show a message and add no report line.
    ''' </summary>
    Private Sub InsertOpposition(ByVal Hote_Id As Integer, ByVal Appli_Id As Integer, _
            ByVal Opposition_Debut As Date, ByVal Opposition_Fin As Date, _
            ByVal Opposition_Raison As String, ByVal Opposition_Usage As Integer, ByVal Opposition_Borne As Integer)

        Dim Requete As String
        Dim DSHote As DataSet

        Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(Curseurs.Sablier)

        Requete = "INSERT INTO TSF_Opposition "
        Requete &= "(Opposition_Id, Hote_Id, Appli_Id, Groupe_Id, Opposition_Debut, Opposition_Fin, Opposition_Raison, Opposition_Usage, Opposition_Borne) "
        Requete &= "VALUES ("
        ' The key is generated in the database by NextId at insert time; Groupe_Id is always Null
        ' here.
        Requete &= "NextId('TSF_Opposition'), "
        Requete &= Hote_Id & ", "
        Requete &= Appli_Id & ", "
        Requete &= "Null, "
        Requete &= Conversion.Convert.ToDateBDD(Opposition_Debut.ToString) & ", "
        ' An unset end date is stored as Null, meaning an open-ended opposition, which the period
        ' conditions keep via "Opposition_Fin IS Null".
        If Opposition_Fin = Nothing Then
            Requete &= "Null, "
        Else
            Requete &= Conversion.Convert.ToDateBDD(Opposition_Fin.ToString) & ", "
        End If
        Requete &= Conversion.Convert.ToTxtBDD(Opposition_Raison) & ", "
        Requete &= Opposition_Usage & ", "
        Requete &= Opposition_Borne & " "
        Requete &= ")"

        If Not BDD.ExecuteInsert(Requete) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            'verif des valeurs 
            Requete = "SELECT Hote_EleNom, Hote_ElePre, Hote_Carte "
            Requete &= "FROM TSF_Hote "
            Requete &= "WHERE Hote_Id = " & Hote_Id & " "

            DSHote = New DataSet
            If Not BDD.ExecuteSelect(Requete, "Hote", DSHote) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                Rapport.Add(rmErreur.GetString("InsertOppositionOk") & " (" & DSHote.Tables(0).Rows(0).Item("Hote_EleNom") & " " & DSHote.Tables(0).Rows(0).Item("Hote_ElePre") & " - " & DSHote.Tables(0).Rows(0).Item("Hote_Carte") & ")")
            End If
        End If

        Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(Curseurs.Defaut)
    End Sub

#End Region
#Region "Initialisation"

    ''' <summary>
    ''' Fills the application combo from a clone of ListAppliOpposition, so adding the "all" entry
    ''' leaves the shared list unchanged, and selects fTS by default.
    ''' </summary>
    Private Sub InitComboAppli()
        Dim Liste As New Infragistics.Win.ValueList
        Dim rm As New System.Resources.ResourceManager("VELRELIA.Ressources.Appli", GetType(VELRELIA.Ressources.Ressources).Assembly)

        Liste = ListAppliOpposition.Clone

        Liste.ValueListItems.Add(Appli.fTous, CStr(rm.GetObject(CStr(Appli.fTous))))

        VELRELIA.Global.Controls.RempliCombo(Liste, cboAppli)
        cboAppli.Value = CInt(Appli.fTS)
    End Sub

    Private Sub InitComboProvenance()
        VELRELIA.Global.Controls.RempliCombo(GetListOppositionGenererPar(), cboProvenance)
        ' Starts with all provenances.
        cboProvenance.Value = -1
    End Sub

    Private Sub InitFilter()
        filterHote.Appli = _Appli
        ' The filter file is FilterDir followed by "\ELRETRA" for fELRETRA or "\" otherwise, then
        ' Filtre.Hote.
        filterHote.Fichier = Variables.FilterDir & IIf(_Appli = Appli.fELRETRA, "\ELRETRA", "\") & Filtre.Hote
    End Sub

    ''' <summary>
    ''' Deletes, among the oppositions currently displayed, those whose end date is before today,
    ''' then reports the outcome and reloads the list. Open-ended oppositions have a Null end and
    ''' never match the date test.
    ''' </summary>
    Private Sub NettoyerOpposition()
        Dim fRapport As frmRapport = New frmRapport

        Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(Curseurs.Sablier)

        Variables.Rapport.Clear()

        Dim Ligne As String = ""
        ' Every displayed row is included, not only selected ones; the date condition in the
        ' statement decides what is actually removed.
        For Each uRow As Infragistics.Win.UltraWinGrid.UltraGridRow In grdOpposition.Rows
            If Ligne.Length > 0 Then Ligne &= ","
            Ligne &= uRow.Cells("Opposition_Id").Value
        Next

        Dim requ As String = "  DELETE "
        requ &= " FROM TSF_Opposition "
        requ &= " WHERE Opposition_Fin < " & Conversion.Convert.ToDateBDD(Now.ToShortDateString) & " "
        requ &= "   AND Opposition_Id IN (" & Ligne & ")"

        If Not BDD.ExecuteDelete(requ) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Variables.Rapport.Add(rmErreur.GetString("NettoyageOppositionKo"))
            ' Marks the report as failed so frmRapport shows the failure.
            fRapport.Succes = False
        Else
            Variables.Rapport.Add(rmErreur.GetString("NettoyageOppositionOk"))
        End If
        Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(Curseurs.Defaut)

        fRapport.AfficheRapport(Variables.Rapport.Rtf)
        SelectListeOpposition()
    End Sub
#End Region

    ''' <summary>
    ''' Prepares the form hidden: applies access rights to the opposition buttons and purge, fills
    ''' establishment, application and filter, sets the period to start on the first day of the
    ''' month, then shows the form.
    ''' </summary>
    Public Overrides Sub ChargeFeuille()
        Me.Visible = False

        BoutonsOpposition.AccesBoutons(Droit.DroitOpposition)
        VELRELIA.Global.Autorisation.AccesControl(Droit.DroitOpposition, cmdNettoyerOpposition)

        cboEtab.Init()
        InitComboAppli()
        InitFilter()

        tsPeriode.InitPeriode(TS_Periode.InitDate.FirstDayOfMonth)

        ' Purging stays disabled until a query loads at least one row.
        cmdNettoyerOpposition.Enabled = False

        Me.Visible = True
        Me.Focus()

        ' Provenance is filled last, after the form is visible, and starts on -1.
        InitComboProvenance()
    End Sub

End Class
