' Lists host quotas for one establishment, filtered by application, usage, period and host filter,
' and lets the user add, delete, evaluate and print them. ChargeFeuille fills the combos. After
' that, every filter change goes through InitGrid, which clears the grid and leaves the list stale
' until Apply calls SelectListeQuota. SelectListeQuota runs a single query, binds the result, and
' hands the grid to ModifGridQuota. ModifGridQuota hides technical columns and adds one checkbox
' column per borne through AfficheBornesQuota. CalculQuota and Impression then work on the rows
' already bound to the grid, so they are only useful after a load.
Option Explicit On 

Imports VELRELIA.Global
Imports VELRELIA.Data
Imports System.IO
Imports VELRELIA.Crystal
Imports VELRELIA.Forms
Imports System.Resources
Imports VELRELIA.Ressources
Imports Infragistics.Win

Public Class frmQuota
    Inherits FormTS

    ''' <summary>
    ''' Each manager looks up localized text by key. rmErreur reads the Rapport resource and
    ''' supplies the insertion report message.
    ''' </summary>
    Dim rmMessage As New ResourceManager("VELRELIA.Ressources.Message_TSGlobal", GetType(Ressources.Ressources).Assembly)
    Dim rmLibelle As New ResourceManager("VELRELIA.Ressources.Libelle_TSGlobal", GetType(Ressources.Ressources).Assembly)
    Dim rmMode As New ResourceManager("VELRELIA.Ressources.Mode", GetType(Ressources.Ressources).Assembly)
    Dim rmUsage As New ResourceManager("VELRELIA.Ressources.Usage", GetType(Ressources.Ressources).Assembly)
    Dim rmFrequence As New ResourceManager("VELRELIA.Ressources.Frequence", GetType(Ressources.Ressources).Assembly)
    Dim rmErreur As New ResourceManager("VELRELIA.Ressources.Rapport", GetType(Ressources.Ressources).Assembly)

    ''' <summary>
    ''' Closes the form when the base form raises its Ferme event.
    ''' </summary>
    Private Sub frmQuota_Ferme() Handles Me.Ferme
        Me.Close()
    End Sub

    ''' <summary>
    ''' Changing establishment only clears the grid; the new list is loaded when the user presses
    ''' Apply.
    ''' </summary>
    Private Sub cboEtab_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboEtab.RowSelected
        Call InitGrid()
    End Sub

    Private Sub cboAppli_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboAppli.RowSelected
        Dim VListUsage As Infragistics.Win.ValueList = Nothing
        Dim Appli_Id As Appli

        ' The combo value is read as an Appli. Zero empties the usage combo instead of refilling
        ' it, and the grid is still cleared.
        Appli_Id = cboAppli.Value

        'mise a jour de la liste des usages
        If Appli_Id = 0 Then
            cboUsage.Items.Clear()
        Else
            VListUsage = Liste.ListeUsage(cboAppli.Value)
            ' An "All" usage entry is added only when the application has several usages, so a
            ' single-usage list offers just that usage.
            If VListUsage.ValueListItems.Count > 1 Then
                VListUsage.ValueListItems.Add(Usage.All, CStr(rmUsage.GetObject(CStr(Usage.All))))
            End If
            cboUsage.Items.Clear()
            [Global].Controls.RempliCombo(VListUsage, cboUsage)
            If cboUsage.Items.Count > 0 Then
                ' Application 1 preselects usage 3, while any other application selects the first
                ' usage in the list.
                If CInt(cboAppli.Value) = 1 Then
                    cboUsage.Value = 3
                Else
                    cboUsage.SelectedIndex = 0
                End If
            End If
        End If

        'Affichage de la liste des Quotas
        Call InitGrid()
    End Sub

    Private Sub cboUsage_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboUsage.ValueChanged
        'Affichage de la liste des Quotas
        Call InitGrid()
    End Sub

    Private Sub tsPeriode_ValueChanged() Handles tsPeriode.ValueChanged
        'Affichage de la liste des Quotas
        Call InitGrid()
    End Sub

    Private Sub filterHote_SelectChanged() Handles filterHote.SelectChanged
        'Affichage de la liste des Quotas
        Call InitGrid()
    End Sub

    ''' <summary>
    ''' Reloads the list with the current filters and hides Apply, because the grid now matches
    ''' them.
    ''' </summary>
    Private Sub cmdAppliquer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAppliquer.Click
        Call SelectListeQuota()
        cmdAppliquer.Visible = False
    End Sub

    ''' <summary>
    ''' InitGrid clears the grid on each filter change, so this handler shows Apply whenever the
    ''' displayed list no longer matches the filters.
    ''' </summary>
    Private Sub grdQuota_Cleared() Handles grdQuota.Cleared
        cmdAppliquer.Visible = True
    End Sub

    Private Sub BoutonsQuota_AjouterClick() Handles BoutonsQuota.AjouterClick
        Dim i As Integer
        Dim FenetreRapport As frmRapport
        Dim MessageRapport As String
        Dim ListHote As String
        Dim ArrHote() As String

        Dim NewFor As New frmHoteQuota
        NewFor.Etab_Id = cboEtab.Value
        BoutonsQuota.Cancel = True
        If NewFor.ShowDialog() = Windows.Forms.DialogResult.OK Then
            'stocke la liste des hotes selectionnés
            ListHote = NewFor.Valeur
            ' NewFor.Valeur holds comma-separated host ids, and each item goes through CInt. Every
            ' element must therefore be integer text.
            ArrHote = ListHote.Split(","c)

            Variables.Rapport.Clear()
            'lance la creation du quota pour chaque hote selectionné
            If Not Variables.BDD.Open() Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ElseIf Not Variables.BDD.BeginTransaction(False) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                For i = 0 To ArrHote.Length - 1 Step 1
                    'AJOUT DES QUOTAS CHOISIS
                    Call InsertQuota(CInt(ArrHote(i)), NewFor.Appli_Id, NewFor.DateDebut, NewFor.DateFin, _
                     NewFor.Frequence, NewFor.Usage, NewFor.Borne, NewFor.Quota_Qte, NewFor.Quota_Mnt)
                Next

                If Not Variables.BDD.CommitTransaction(False) Then
                    MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                ElseIf Not Variables.BDD.Close() Then
                    MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    'Selection des quotas avec la date actuelle
                    Call SelectListeQuota()

                    'Edition d'un rapport de création de quota
                    MessageRapport = rmErreur.GetString("InsertQuotaOk")
                    ' After the For loop, i equals ArrHote.Length, so it counts the hosts
                    ' processed. For example, 3 hosts give "3 " plus the message with "[S]"
                    ' replaced by "s", while 1 host replaces it with "".
                    MessageRapport = MessageRapport.Replace("[S]", IIf(i > 1, "s", ""))
                    Variables.Rapport.Add(i.ToString & " " & MessageRapport)
                    FenetreRapport = New frmRapport
                    FenetreRapport.AfficheRapport(Variables.Rapport)
                End If
            End If
            ' Restores the default cursor whether or not the database steps succeeded, as long as
            ' the dialog returned OK.
            Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
        End If
    End Sub

    Private Sub BoutonsQuota_SupprimerClick() Handles BoutonsQuota.SupprimerClick
        Dim MessageQuestion As String

        ' For one selected row, the question ends with that host's name and first name. For
        ' several rows, "[NBQUOTA]" is replaced by the count. With no selection, the user is only
        ' asked to select a quota.
        If grdQuota.Selected.Rows.Count > 0 Then
            If grdQuota.Selected.Rows.Count = 1 Then
                MessageQuestion = rmMessage.GetString(Me.Name & ".MsgBoxSuppr1Quota")
                MessageQuestion = MessageQuestion & grdQuota.Selected.Rows(0).Cells("Hote_Elenom").Text & " "
                MessageQuestion = MessageQuestion & grdQuota.Selected.Rows(0).Cells("Hote_Elepre").Text & " ?"
            Else
                MessageQuestion = rmMessage.GetString(Me.Name & ".MsgBoxSupprNQuota")
                MessageQuestion = MessageQuestion.Replace("[NBQUOTA]", grdQuota.Selected.Rows.Count.ToString)
            End If


            If MessageBox.Show(MessageQuestion, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Yes Then
                Call DeleteQuota()
            End If
        Else
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectQuota"), Application.ProductName, MessageBoxButtons.OK)
        End If
    End Sub

    Private Sub cmdImprimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimer.Click
        ' Printing runs as a processing task of the base form, reporting on the main window's
        ' progress bar.
        Call StartTraitement(AddressOf Impression, Variables.fMain.ProgressBar)
    End Sub

    Private Sub cmdCalculQuota_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCalculQuota.Click
        Call CalculQuota()
    End Sub

    ''' <summary>
    ''' Clearing the grid invalidates the previous result, so deletion and the remaining-usage
    ''' calculation stay disabled until SelectListeQuota binds new rows.
    ''' </summary>
    Private Sub InitGrid()
        grdQuota.Clear()

        BoutonsQuota.Suppression = False
        cmdCalculQuota.Enabled = False
    End Sub

    ''' <summary>
    ''' Builds one SELECT that joins hosts to their quotas and applications. Enum codes are
    ''' translated into localized labels inside the SQL through CASE expressions generated from
    ''' resource strings.
    ''' </summary>
    Private Sub SelectListeQuota()
        Dim Data As New DataSet
        Dim sql As String
        Dim Valeur As Integer

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        sql = "SELECT TSF_Hote.Hote_Id, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, "
        sql &= vbTab & "TSF_Hote.Hote_Carte, TSF_Hote.Hote_Elecom AS Hote_Elecom_Id, Hote_Elecom, "
        sql &= vbTab & "TSF_Division.Division_DivCod, TSF_Regime.Regime_Lib, "
        sql &= vbTab & "Quota_Id, Quota_Debut, Quota_Fin, Quota_Borne, "
        ' Reste and ResteEtat come back as empty text columns, so the grid has bound columns that
        ' CalculQuota can fill later.
        sql &= "   ''::VarChar As Reste, ''::VarChar as ResteEtat, "
        sql &= vbTab & "CASE  "
        ' One column carries either kind of quota. An amount stored in hundredths is divided by
        ' 100 and shown with two decimals plus the currency symbol; for example, 1250 displays as
        ' 12 and 50 hundredths followed by the symbol. A quantity is shown as a plain integer.
        ' CalculQuota later uses the symbol to tell the two apart.
        sql &= vbTab & vbTab & "WHEN Quota_Mnt Is Not Null THEN To_Char(Float8(Quota_Mnt) / 100, '99990D99') || ' " & Environnement.Environnement.GetCurrencySymbol() & "'"
        sql &= vbTab & vbTab & "WHEN Quota_Qte Is Not Null THEN To_Char(Quota_Qte, '99999') "
        sql &= vbTab & "END As Quota_Mnt, "
        sql &= vbTab & "CASE TSF_Quota.Quota_Frequence "
        ' Generates one WHEN per Frequence value, with its localized label. Quota_Frequence_Enum
        ' keeps the raw code for the calculation.
        For Each Valeur In System.Enum.GetValues(GetType(Frequence))
            sql &= vbTab & vbTab & "WHEN " & CStr(Valeur) & " THEN '" & rmFrequence.GetString(CStr(Valeur)) & "' "
        Next

        sql &= vbTab & "END AS Quota_Frequence, "
        sql &= " Quota_Frequence As Quota_Frequence_Enum, "

        sql &= " CASE TSF_Quota.Appli_Id"
        ' The reader label is kept only for quotas of the Acces application; every other
        ' application gets an empty string.
        sql &= vbTab & "WHEN " & CStr(Appli.Acces) & " THEN Lecteur_Lib"
        sql &= vbTab & "ELSE ''"
        sql &= " END As Lecteur_Lib,"

        ' Only these three host modes receive a label; any other mode value yields Null.
        sql &= vbTab & "CASE TSF_Hote.Hote_Mode "
        sql &= vbTab & vbTab & "WHEN " & CStr(VELRELIA.Global.Mode.Argent) & " THEN '" & rmMode.GetString(CStr(VELRELIA.Global.Mode.Argent)) & "' "
        sql &= vbTab & vbTab & "WHEN " & CStr(VELRELIA.Global.Mode.Forfait) & " THEN '" & rmMode.GetString(CStr(VELRELIA.Global.Mode.Forfait)) & "' "
        sql &= vbTab & vbTab & "WHEN " & CStr(VELRELIA.Global.Mode.ForfaitModule) & " THEN '" & rmMode.GetString(CStr(VELRELIA.Global.Mode.ForfaitModule)) & "' "
        sql &= vbTab & "END AS Hote_Mode, "

        sql &= vbTab & "TSF_Appli.Appli_Lib, TSF_Appli.Appli_Id, "
        sql &= vbTab & "CASE TSF_Quota.Quota_Usage "
        For Each Valeur In System.Enum.GetValues(GetType(Usage))
            sql &= vbTab & vbTab & "WHEN " & CStr(Valeur) & " THEN '" & rmUsage.GetString(CStr(Valeur)) & "' "
        Next

        sql &= vbTab & "END AS Quota_Usage, TSF_Quota.Quota_Usage AS Quota_Usage_Pour_Calcul, "

        'Liste des groupes de l'hote
        sql &= "   (SELECT group_concat(G.Groupe_Id::text) "
        ' The two correlated subqueries concatenate the ids and the labels of every group the host
        ' belongs to, one string each per row.
        sql &= "    FROM TSF_Groupe AS G INNER JOIN TSF_GroupeHote AS GH ON GH.Groupe_Id = G.Groupe_Id "
        sql &= "    WHERE GH.Hote_Id = TSF_Hote.Hote_Id) As Groupe_Ids, "
        sql &= "   (SELECT group_concat(G.Groupe_Lib) "
        sql &= "    FROM TSF_Groupe AS G INNER JOIN TSF_GroupeHote AS GH ON GH.Groupe_Id = G.Groupe_Id "
        sql &= "    WHERE GH.Hote_Id = TSF_Hote.Hote_Id) As Groupe_Libs "

        sql &= " FROM TSF_Hote "
        ' Division and regime are left-joined, so hosts without them still appear. The inner joins
        ' on quota and application keep only hosts that have at least one quota.
        sql &= vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        sql &= vbTab & "LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
        sql &= vbTab & "INNER JOIN TSF_Quota ON TSF_Hote.Hote_Id = TSF_Quota.Hote_Id "
        sql &= vbTab & "INNER JOIN TSF_Appli ON TSF_Quota.Appli_Id = TSF_Appli.Appli_Id "
        sql &= vbTab & "LEFT JOIN ACC_Lecteur ON TSF_Quota.Quota_Borne = ACC_Lecteur.Lecteur_Id "
        ' The establishment filter always applies. The conditions appended below all start with
        ' AND.
        sql &= " WHERE TSF_Hote.Etab_Id = " & cboEtab.Value

        'Periode
        sql &= vbTab & "AND ((TSF_Quota.Quota_Debut < " & Conversion.Convert.ToDateBDD(tsPeriode.DateFin.AddDays(1).ToString) & " "
        ' A dated quota passes when it overlaps the period: it starts before the day after DateFin
        ' and ends on or after DateDebut, or has no end. A quota starting any time on the last day
        ' therefore still passes. Quotas that have a frequency pass whatever their dates.
        sql &= vbTab & vbTab & "AND (TSF_Quota.Quota_Fin >= " & Conversion.Convert.ToDateBDD(tsPeriode.DateDebut.ToString) & " "
        sql &= vbTab & vbTab & vbTab & "OR TSF_Quota.Quota_Fin IS Null)) "
        sql &= vbTab & "OR TSF_Quota.Quota_Frequence IS NOT Null) "

        ' Si les divisions sortantes ne sont pas visible
        If Not Variables.ConfigTS.Value("bVisuDivisionSortante", False) Then
            ' Outgoing divisions are excluded unless the bVisuDivisionSortante setting is on;
            ' hosts with no division are kept by the IS Null test.
            sql &= vbTab & "AND (TSF_Division.Division_Sortante = False "
            sql &= vbTab & vbTab & "OR TSF_Division.Division_Sortante IS Null) "
        End If

        'Appli
        If cboAppli.Value IsNot Nothing AndAlso cboAppli.Value <> Appli.All Then
            ' Filters on the application only when a specific one is selected, not All.
            sql &= vbTab & "AND TSF_Quota.Appli_Id = " & cboAppli.Value & " "
        End If
        'Usage
        If cboUsage.Value IsNot Nothing AndAlso cboUsage.Value <> Usage.All Then
            ' Same rule for usage: the All entry adds no condition.
            sql &= vbTab & "AND TSF_Quota.Quota_Usage = " & cboUsage.Value & " "
        End If

        'Fiches inactives
        If Not filterHote.Checked Then
            ' With the filter unchecked, deleted, hidden and blocked host records are excluded.
            ' Stagiaire hosts are also excluded when the UseStagiaire parameter is false.
            sql &= vbTab & "AND TSF_Hote.Hote_Supprime = False "
            sql &= vbTab & "AND TSF_Hote.Hote_Cache = False "
            sql &= vbTab & "AND TSF_Hote.Hote_Fiche_Bloque = False "

            ' Si le stagiaire est masqué
            If Not CBool(Variables.ListParametre("UseStagiaire").Parametre_Valeur) Then
                sql &= vbTab & "AND TSF_Hote.Hote_Elecom <> " & Elecom.Stagiaire & " "
            End If
        Else
            ' With the filter checked, its WhereValue text is appended as is, so it must begin
            ' with its own connector, as the conditions above do.
            sql &= filterHote.WhereValue & " "
        End If

        sql &= " ORDER BY TSF_Appli.Appli_Lib, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre "

        ' On failure the grid stays cleared and the buttons stay disabled.
        If Not Variables.BDD.ExecuteSelect(sql, "EditionQuota", Data) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Remplissage de la grille
        grdQuota.BeginUpdate()
        ' Binding and column changes happen between BeginUpdate and EndUpdate, so the grid redraws
        ' once after ModifGridQuota.
        grdQuota.DataSource = Data
        grdQuota.DataBind()

        ' Modification de la grille
        Call ModifGridQuota()
        grdQuota.EndUpdate()

        ' Affectation du bouton Supprimer et Imprimer
        BoutonsQuota.Suppression = grdQuota.Rows.Count > 0
        ' Delete and Print are enabled only when the query returned rows.
        cmdImprimer.Enabled = grdQuota.Rows.Count > 0
        cmdAppliquer.Visible = False

        ' Remise a zero du curseur
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
    End Sub

    ''' <summary>
    ''' Sets every header from the Libelle resource using the key "&lt;form name&gt;.&lt;column
    ''' key&gt;", hides technical columns, sets date masks and widths, and then rebuilds the borne
    ''' columns for each row.
    ''' </summary>
    Private Sub ModifGridQuota()
        Dim Ban As UltraWinGrid.UltraGridBand = grdQuota.Bands(0)
        Dim Col As Infragistics.Win.UltraWinGrid.UltraGridColumn

        For Each Col In Ban.Columns
            Col.Header.Caption = rmLibelle.GetString(Me.Name & "." & Col.Key)
        Next
        Ban.Columns.Item("Hote_Id").Hidden = True
        Ban.Columns.Item("Quota_Id").Hidden = True
        Ban.Columns.Item("Quota_Borne").Hidden = True
        Ban.Columns.Item("Hote_Mode").Hidden = True
        Ban.Columns.Item("Hote_Elecom").Hidden = True
        Ban.Columns.Item("Hote_Elecom_Id").Hidden = True
        Ban.Columns.Item("Quota_Frequence_Enum").Hidden = True

        Ban.Columns.Item("Reste").Hidden = True
        Ban.Columns.Item("ResteEtat").Hidden = True

        ' Usage is hidden when one specific usage is selected, because every row would show the
        ' same value.
        Ban.Columns.Item("Quota_Usage").Hidden = cboUsage.Text.Trim <> "" AndAlso cboUsage.Value <> Usage.All

        Ban.Columns.Item("Appli_Id").Hidden = True
        ' The application label is hidden in the same way when a specific application is chosen.
        Ban.Columns.Item("Appli_Lib").Hidden = cboAppli.Text.Trim <> "" AndAlso cboAppli.Value <> Appli.All
        ' The reader column stays visible only for All or Acces, which matches the CASE that
        ' empties it for other applications.
        Ban.Columns.Item("Lecteur_Lib").Hidden = cboAppli.Value <> Appli.All AndAlso cboAppli.Value <> Appli.Acces

        Ban.Columns.Item("Quota_Usage_Pour_Calcul").Hidden = True

        Ban.Columns.Item("Groupe_Ids").Hidden = True
        ' The group labels column appears only when at least one group exists, which costs one
        ' extra query per load.
        Ban.Columns.Item("Groupe_Libs").Hidden = Not HasAuMoinsUnGroupe()

        Ban.Columns("Quota_Debut").Style = UltraWinGrid.ColumnStyle.DropDownCalendar
        Ban.Columns("Quota_Debut").ButtonDisplayStyle = UltraWinGrid.ButtonDisplayStyle.OnCellActivate
        ' Both date columns use a day/month/two-digit-year mask and keep the separators in the
        ' stored and displayed text.
        Ban.Columns("Quota_Debut").MaskInput = "dd/mm/yy"
        Ban.Columns("Quota_Debut").MaskDataMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        Ban.Columns("Quota_Debut").MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals

        Ban.Columns("Quota_Fin").Style = UltraWinGrid.ColumnStyle.DropDownCalendar
        Ban.Columns("Quota_Fin").ButtonDisplayStyle = UltraWinGrid.ButtonDisplayStyle.OnCellActivate
        Ban.Columns("Quota_Fin").MaskInput = "dd/mm/yy"
        Ban.Columns("Quota_Fin").MaskDataMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        Ban.Columns("Quota_Fin").MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals

        Ban.Columns.Item("Division_DivCod").Width = 80
        Ban.Columns.Item("Regime_Lib").Width = 80
        Ban.Columns.Item("Appli_Id").Width = 80
        Ban.Columns.Item("Quota_Debut").Width = 75
        Ban.Columns.Item("Quota_Fin").Width = 75
        Ban.Columns.Item("Quota_Usage").Width = 120
        Ban.Columns.Item("Quota_Mnt").Width = 70
        Ban.Columns.Item("Quota_Mnt").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        Ban.Columns.Item("Hote_Carte").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

        ' Removing unbound columns before adding the borne columns keeps repeated loads from
        ' duplicating them.
        Ban.Columns.ClearUnbound()

        'Determine le nb de bornes max pour
        'afficher le nb de colonnes pour les bornes
        Dim i As Integer
        ' The column count is the largest borne count among quota applications. Each column is
        ' named "BornesN", captioned "BN", and 30 wide.
        Dim NbBornesMaxUsed As Integer = [Global].Data.GetNbBorneMax(Variables.ListAppliQuota)
        Dim TitreBornes As String
        Dim CaptionBornes As String
        If NbBornesMaxUsed > 0 Then
            For i = 1 To NbBornesMaxUsed
                TitreBornes = "Bornes" & i.ToString
                CaptionBornes = "B" & i.ToString
                Ban.Columns.Add(TitreBornes, CaptionBornes)
                Ban.Columns.Item(Ban.Columns.Count - 1).DataType = GetType(String)
                Ban.Columns.Item(TitreBornes).Width = 30
            Next
        End If
        Dim Row As UltraWinGrid.UltraGridRow
        Dim TitreColB As String
        For Each Row In grdQuota.Rows
            If NbBornesMaxUsed > 0 Then
                For i = 1 To NbBornesMaxUsed
                    TitreColB = "Bornes" & i.ToString
                    ' Seeds each borne cell with bit i of Quota_Borne, as tested by IsBitTrue.
                    ' AfficheBornesQuota then sets the editor and value per row.
                    Row.Cells(TitreColB).Value = Conversion.Convert.IsBitTrue(Row.Cells("Quota_Borne").Value, i)
                Next
            End If
            ' A Null application id becomes 0, which gives zero bornes, so every borne cell of
            ' that row becomes blank text.
            Dim iAppliId As Integer = IIf(IsDBNull(Row.Cells("Appli_Id").Value), 0, Row.Cells("Appli_Id").Value)
            Call AfficheBornesQuota(iAppliId, Row)
        Next
        ' Extended selection lets the user pick several rows for a single delete.
        Ban.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Extended
        grdQuota.UpdateData()
        ' The remaining-usage calculation becomes available only once rows are formatted.
        cmdCalculQuota.Enabled = True
    End Sub

    ''' <summary>
    ''' The borne columns come after the bound ones, so the loop starts at BoundColumnsCount and
    ''' compteur numbers them from 1. Columns up to the application's used borne count get a
    ''' centered checkbox holding that bit of Quota_Borne, unchecked when it is Null. Later columns
    ''' get an empty text editor. For example, an application using 2 bornes with 4 columns shows
    ''' checkboxes in B1 and B2 and blanks in B3 and B4. Editors are set per cell so rows of
    ''' different applications can differ within the same column.
    ''' </summary>
    Private Sub AfficheBornesQuota(ByVal Appli_Id As Integer, ByVal row As Infragistics.Win.UltraWinGrid.UltraGridRow)
        Dim i As Integer
        Dim NbBornes As Integer
        Dim compteur As Integer

        If Appli_Id <> 0 Then
            ' Appli_Id 0 leaves NbBornes at 0, so every borne cell of the row becomes blank text.
            NbBornes = Variables.ListAppli.Item(Appli_Id).Appli_Nb_Bornes_Used
        End If

        For i = grdQuota.Bands(0).Columns.BoundColumnsCount To grdQuota.Bands(0).Columns.Count - 1 Step 1
            compteur = compteur + 1
            Dim uiEd As New Infragistics.Win.UltraWinEditors.DefaultEditorOwnerSettings
            If compteur > NbBornes Then
                uiEd.DataType = GetType(String)
                Dim iwl As New Infragistics.Win.EditorWithText(New Infragistics.Win.UltraWinEditors.DefaultEditorOwner(uiEd))
                row.Cells.Item(i).Editor = iwl
                row.Cells.Item(i).Value = ""
            Else
                uiEd.DataType = GetType(Boolean)
                Dim icCheck As New Infragistics.Win.CheckEditor(New Infragistics.Win.UltraWinEditors.DefaultEditorOwner(uiEd))
                icCheck.CheckAlign = Drawing.ContentAlignment.MiddleCenter
                If Not IsDBNull(row.Cells("Quota_Borne").Value) Then
                    row.Cells.Item(i).Value = Conversion.Convert.IsBitTrue(row.Cells("Quota_Borne").Value, compteur)
                Else
                    row.Cells.Item(i).Value = False
                End If
                row.Cells.Item(i).Editor = icCheck
            End If
        Next
    End Sub

    'Calcul & Affichage du reste d'utlisation du Quota
    Private Sub CalculQuota()
        ' Places Reste at position 8 with width 110 while it is still hidden. The column is
        ' revealed only after every row is filled.
        grdQuota.Bands(0).Columns("Reste").Header.VisiblePosition = 8
        grdQuota.Bands(0).Columns("Reste").Width = 110

        Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        Dim EtatQuota As String
        Dim Row As UltraWinGrid.UltraGridRow
        Dim Mnt As Integer
        For Each Row In grdQuota.Rows
            ' Amount rows are recognized by a currency symbol in the formatted text from
            ' SelectListeQuota. Their text is converted back to an integer and passed as the
            ' amount, with DBNull as the quantity. Other rows, including a Null Quota_Mnt whose
            ' text is empty, pass the text as the quantity and DBNull as the amount.
            If Row.Cells("Quota_Mnt").Value.ToString.Trim.Contains("€") OrElse _
                Row.Cells("Quota_Mnt").Value.ToString.Trim.Contains(Environnement.Environnement.GetCurrencySymbol) Then
                Mnt = Conversion.Convert.AmountToInteger(Row.Cells("Quota_Mnt").Value.ToString.Trim)

                EtatQuota = Journal.GetEtatQuota(Now, Row.Cells("Hote_Id").Value, Row.Cells("Appli_Id").Value, _
                  Row.Cells("Quota_Usage_Pour_Calcul").Value, _
                  Row.Cells("Quota_Frequence_Enum").Value, _
                  Row.Cells("Quota_Debut").Value, Row.Cells("Quota_Fin").Value, DBNull.Value, _
                  Mnt, _
                  Row.Cells("Quota_Borne").Value)
                Row.Cells("Reste").Value = EtatQuota
            Else
                EtatQuota = Journal.GetEtatQuota(Now, Row.Cells("Hote_Id").Value, Row.Cells("Appli_Id").Value, _
                       Row.Cells("Quota_Usage_Pour_Calcul").Value, _
                       Row.Cells("Quota_Frequence_Enum").Value, _
                       Row.Cells("Quota_Debut").Value, Row.Cells("Quota_Fin").Value, _
                       Row.Cells("Quota_Mnt").Value.ToString.Trim, _
                       DBNull.Value, _
                       Row.Cells("Quota_Borne").Value)
                Row.Cells("Reste").Value = EtatQuota
            End If
            ' Colors follow the literal returned text: "Quota atteint" is red with ResteEtat "0",
            ' and "Inactif" is gray with "---". Any other text is green, and ResteEtat takes what
            ' precedes the first "/" without "Reste ", so "Reste 3/10" gives "3". That last case
            ' requires a "/" in the returned text.
            If Row.Cells("Reste").Value = "Quota atteint" Then
                Row.Cells("Reste").Appearance.BackColor = Drawing.Color.Red
                Row.Cells("ResteEtat").Value = "0"
            ElseIf Row.Cells("Reste").Value = "Inactif" Then
                Row.Cells("Reste").Appearance.BackColor = Drawing.Color.Gray
                Row.Cells("ResteEtat").Value = "---"
            Else
                Row.Cells("Reste").Appearance.BackColor = Drawing.Color.Green
                Row.Cells("ResteEtat").Value = EtatQuota.Substring(0, EtatQuota.IndexOf("/")).Replace("Reste ", "")
            End If
            Row.Cells("Reste").Appearance.ForeColor = Drawing.Color.White

        Next

        'Affiche la colonne "Reste"
        grdQuota.Bands(0).Columns("Reste").Hidden = False
        ' Writes the computed cells back to the bound DataSet, so Impression prints them. The
        ' button then stays disabled until the next load.
        grdQuota.UpdateData()
        cmdCalculQuota.Enabled = False

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
    End Sub

    ''' <summary>
    ''' Builds the IN list from the selected rows' Quota_Id text; ids 4 and 9 give "IN (4, 9)". It
    ''' is only reached from the delete handler after at least one row is selected, so the list is
    ''' never empty. A successful delete reloads the list.
    ''' </summary>
    Private Sub DeleteQuota()
        Dim sql As String
        Dim ListId As String = ""

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        Dim Row As Infragistics.Win.UltraWinGrid.UltraGridRow
        For Each Row In grdQuota.Selected.Rows
            If ListId <> "" Then ListId &= ", "
            ListId &= Row.Cells("Quota_Id").Text
        Next

        sql = "DELETE "
        sql &= " FROM TSF_Quota "
        sql &= " WHERE Quota_Id IN (" & ListId & ") "

        If Not Variables.BDD.ExecuteDelete(sql) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' Selection des quotas avec la date actuelle
            Call SelectListeQuota()
        End If

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
    End Sub

    ''' <summary>
    ''' Runs inside the caller's open transaction, with the id generated by NextId('TSF_Quota') in
    ''' SQL. A date equal to Nothing, its default value, is written as Null. The value -1 marks a
    ''' missing frequency, quantity or amount, also written as Null. A failed insert only shows the
    ''' error, so the caller continues with the next host.
    ''' </summary>
    Private Sub InsertQuota(ByVal Hote_Id As Integer, ByVal Appli_Id As Integer, _
            ByVal Quota_Debut As Date, ByVal Quota_Fin As Date, _
            ByVal Quota_Frequence As Frequence, ByVal Quota_Usage As Integer, _
            ByVal Quota_Borne As Integer, ByVal Quota_Qte As Integer, _
            ByVal Quota_Mnt As Integer)
        Dim sql As String

        sql = "INSERT INTO TSF_Quota "
        sql &= "(Quota_Id, Hote_Id, Appli_Id, Quota_Debut, Quota_Fin, Quota_Frequence, Quota_Qte, Quota_Mnt, Quota_Usage, Quota_Borne) "
        sql &= "VALUES ("
        sql &= "NextId('TSF_Quota'), "
        sql &= Hote_Id & ", "
        sql &= Appli_Id & ", "

        If IsDBNull(Quota_Debut) OrElse Quota_Debut = Nothing Then
            sql &= "Null, "
        Else
            sql &= Conversion.Convert.ToDateBDD(Quota_Debut) & ", "
        End If

        If IsDBNull(Quota_Fin) OrElse Quota_Fin = Nothing Then
            sql &= "Null, "
        Else
            sql &= Conversion.Convert.ToDateBDD(Quota_Fin) & ", "
        End If

        If Quota_Frequence = -1 Then
            sql &= "Null, "
        Else
            sql &= CInt(Quota_Frequence) & ", "
        End If

        If Quota_Qte = -1 Then
            sql &= "Null, "
        Else
            sql &= Quota_Qte & ", "
        End If

        If Quota_Mnt = -1 Then
            sql &= "Null, "
        Else
            sql &= Quota_Mnt & ", "
        End If

        sql &= Quota_Usage & ", "
        sql &= Quota_Borne & " "

        sql &= ")"

        If Not Variables.BDD.ExecuteInsert(sql, False) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    ''' <summary>
    ''' Returns the DataSet bound by SelectListeQuota, or Nothing if no list has been loaded yet.
    ''' </summary>
    Private Function EditionQuota() As DataSet
        Return CType(grdQuota.DataSource, DataSet)
    End Function

    ''' <summary>
    ''' Writes the bound data with its schema to "&lt;edition dir&gt;\5014.xml", replacing any
    ''' existing file, and opens report 5014 in frmCrystal. It passes the establishment, title, host
    ''' filter text, chosen sort and the two flags. Empty or missing data stops the task with an
    ''' information message instead.
    ''' </summary>
    Private Sub Impression()
        Dim FileName As String = Variables.EditionDir & "\"
        Dim DataSrc As New DataSet
        Dim Titre As String = String.Empty
        Dim Filtre As String = String.Empty
        Dim Parametre As Hashtable

        Parametre = New Hashtable
        Parametre.Add("bUseStagiaire", CBool(Variables.ListParametre("UseStagiaire").Parametre_Valeur))
        Parametre.Add("bResteCalcule", Not grdQuota.Bands(0).Columns("Reste").Hidden)

        DataSrc = EditionQuota()

        Dim iEtat As Integer = 5014
        Titre = "LISTE DES HOTES AVEC UN QUOTA" & vbCrLf
        ' The title gets the application and usage labels only when both combos hold values above
        ' zero.
        If cboAppli.Value > 0 And cboUsage.Value > 0 Then
            Titre &= cboAppli.Text.ToUpper & " - " & cboUsage.Text.ToUpper
        End If
        Filtre = Me.filterHote.WhereValueToText

        ' A cancel requested before this point ends the task before any file is written.
        If Me.TraitementAnnule Then Exit Sub
        FileName &= iEtat.ToString & ".xml"
        If DataSrc Is Nothing OrElse DataSrc.Tables(0).Rows.Count = 0 Then
            StopTraitement()
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Try
            StopAnnulation()
            If File.Exists(FileName) Then File.Delete(FileName)
            DataSrc.WriteXml(FileName, XmlWriteMode.WriteSchema)

            Dim Fenetre As New frmCrystal
            'Si le stagiaire est caché, on ne l'imprime pas. Sinon, on l'imprime.
            Fenetre.PrintEtat(iEtat, cboEtab.Value, Titre, Filtre, triQuota.DataValue, Parametre)

            StopTraitement()

            Fenetre.ShowDialog()
            Fenetre.Dispose()
        Catch ex As Exception
            StopTraitement()
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Try
    End Sub

    Private Sub InitComboAppli()
        Dim list As Infragistics.Win.ValueList = New Infragistics.Win.ValueList()
        Dim rm As New ResourceManager("VELRELIA.Ressources.Appli", GetType(Ressources.Ressources).Assembly)

        ' The shared application list is cloned, so adding the All entry here leaves
        ' Variables.ListAppliQuota unchanged.
        list = Variables.ListAppliQuota.Clone
        list.ValueListItems.Add(Appli.All, CStr(rm.GetObject(CStr(Appli.All))))

        Call [Global].Controls.RempliCombo(list, cboAppli)

        ' Selection par defaut
        cboAppli.Value = 1
    End Sub

    Private Sub InitTriEdition()
        Dim rmTri As New ResourceManager("VELRELIA.Ressources.Tri", GetType(Ressources.Ressources).Assembly)
        Dim list As New Infragistics.Win.ValueList
        ' Item -1 is a blank "no sort" choice; triQuota.DataValue is passed to the report as the
        ' sort.
        list.ValueListItems.Add(-1, " ")
        list.ValueListItems.Add(Tri.Serveur, rmTri.GetString(CStr(Tri.Serveur)))
        list.ValueListItems.Add(Tri.Site, rmTri.GetString(CStr(Tri.Site)))
        list.ValueListItems.Add(Tri.Service, rmTri.GetString(CStr(Tri.Service)))
        triQuota.ValueList = list
    End Sub

    ''' <summary>
    ''' COUNT returns one row, so the result is true when that count exceeds zero. On a query error
    ''' it shows the message and returns False, which hides the group column.
    ''' </summary>
    Private Function HasAuMoinsUnGroupe() As Boolean
        Dim Data As DataSet = New DataSet

        If Not Variables.BDD.ExecuteSelect("SELECT COUNT(Groupe_Id) FROM TSF_Groupe", "NbGroupes", Data) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Else
            Return Data.Tables(0).Rows.Count > 0 AndAlso Data.Tables(0).Rows(0).Item(0) > 0
        End If

    End Function

    ''' <summary>
    ''' The form stays hidden while the button rights, combos, sort list, filter file and period are
    ''' set up, and is shown at the end. The period starts from the current date.
    ''' </summary>
    Public Overrides Sub ChargeFeuille()
        Me.Visible = False

        BoutonsQuota.AccesBoutons(Droit.ADM)

        cboEtab.Init()

        InitComboAppli()

        InitTriEdition()

        'implémentation du filtre
        filterHote.Fichier = Variables.FilterDir & "\" & Editable.Quota

        tsPeriode.InitPeriode(ControlsLook.TS_Periode.InitDate.Now)

        Me.Visible = True
        Me.Focus()
    End Sub

End Class
