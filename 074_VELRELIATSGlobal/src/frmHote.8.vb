' Handles the user events of the host form's quota, surcharge (majoration), surcharge history,
' presence planning and message tabs, plus the opposition buttons. Most tabs share one edit cycle.
' Ajouter or Modifier sets an edit mode and calls ValideControlHote(True). Valider checks the
' entry, picks an Insert or Update method from the button bar's ModeEdit, then resets the mode and
' calls ValideControlHote(False). Annuler resets the mode and calls the tab's Select method to
' redisplay the list. The propagation links store the comma-separated host list chosen in
' frmHoteSelect in the shared field sHoteSelect, then run the matching Propager method through
' StartTraitement with fMain's progress bar.
Option Strict Off
Option Explicit On

Imports VELRELIA.Forms
Imports VELRELIA.Global
Imports VELRELIA.Config
Imports VELRELIA.Database
Imports VELRELIA.DateTime

Imports VELRELIA.ControlsLook

Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinSchedule
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinToolTip
Imports infragistics.win.uiTools
Imports infragistics.win
Imports VELRELIA.Reglement

Partial Public Class frmHote
    Inherits FormTS

#Region "ControleHote"

    '-- TSQUOTA
    '------------
    Private Sub cmdNettoyerOpposition_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNettoyerOpposition.Click
        ' The confirmation text is read from rmMessage under the form name plus
        ' ".MsgBoxNettoyerOpposition"; only a Yes answer runs NettoyerOpposition.
        If MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxNettoyerOpposition"), System.Windows.Forms.Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = MsgBoxResult.Yes Then
            NettoyerOpposition()
        End If
    End Sub

    Private Sub cmdGererOpposition_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGererOpposition.Click
        ' Opposition management is handed over to the main form; nothing on this form changes.
        fMain.ChargeOpposition()
    End Sub

#End Region

#Region "Quota"

    ''' <summary>
    ''' Cancelling activation on unbound cells whose value is empty keeps focus from landing in
    ''' columns that have nothing to edit.
    ''' </summary>
    Private Sub grdQuota_BeforeCellActivate(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableCellEventArgs) Handles grdQuota.BeforeCellActivate
        If Not e.Cell.Column.IsBound AndAlso e.Cell.Value = "" Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Keeps pairs of exclusive quota fields consistent as the user types: a quota has either a
    ''' date range or a frequency, and either a quantity or an amount.
    ''' </summary>
    Private Sub grdQuota_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdQuota.CellChange

        Dim Appli_Id As Integer

        Select Case e.Cell.Column.Key.ToUpper

            Case "Appli_Id".ToUpper

                ' The application id is found by locating the cell's displayed text exactly in
                ' ListAppliQuota and reading that item's DataValue.
                Appli_Id = CType(ListAppliQuota.ValueListItems(ListAppliQuota.FindStringExact(e.Cell.Text)).DataValue, Int32)
                ' Usages depend on the application, so a new list is built and set on this row's
                ' cell only, overriding the column's list.
                Dim vlUsage As ValueList = ListeUsageQuota(Appli_Id)
                e.Cell.Row.Cells("Quota_Usage").ValueList = vlUsage

                ' The first usage of the new list becomes the default; with an empty list the cell
                ' is set to DBNull so it does not keep a usage of the previous application.
                If vlUsage.ValueListItems.Count > 0 Then
                    e.Cell.Row.Cells("Quota_Usage").Value = vlUsage.ValueListItems(0).DataValue
                Else
                    ' After this the bounds are redrawn in the first child row, which must exist;
                    ' AjouterClick creates it for new quotas.
                    e.Cell.Row.Cells("Quota_Usage").Value = DBNull.Value
                End If

                ' Afficher les bornes
                AfficheBornesQuota(Appli_Id, e.Cell.Row.ChildBands(0).Rows(0))

            ' Example: typing a date in Quota_Debut clears Quota_Frequence, and typing a frequency
            ' clears both dates; an emptied cell clears nothing.
            Case "Quota_Debut".ToUpper, "Quota_Fin".ToUpper
                If e.Cell.Text <> "" Then
                    e.Cell.Row.Cells("Quota_Frequence").Value = DBNull.Value
                End If

            Case "Quota_Frequence".ToUpper
                If e.Cell.Text <> "" Then
                    e.Cell.Row.Cells("Quota_Debut").Value = DBNull.Value
                    e.Cell.Row.Cells("Quota_Fin").Value = DBNull.Value
                End If

            ' Same rule for quantity and amount: whichever one gets a value empties the other.
            Case "Quota_Qte".ToUpper
                If e.Cell.Text <> "" Then
                    e.Cell.Row.Cells("Quota_Mnt").Value = DBNull.Value
                End If

            Case "Quota_Mnt".ToUpper
                If e.Cell.Text <> "" Then
                    e.Cell.Row.Cells("Quota_Qte").Value = DBNull.Value
                End If

        End Select

    End Sub

    '-- Boutons Quota
    '------------------
    Private Sub BoutonsQuota_AjouterClick() Handles BoutonsQuota.AjouterClick

        grdQuota.ModeEdit = ModeEdit.Ajout
        ValideControlHote(True)

        ' The new parent row defaults to the client application, personal usage and today as both
        ' start and end (dd/MM/yy). Quota_Id -1 is also given to the child row below. Expanding
        ' and activating the row makes it the active parent.
        With grdQuota.Bands(0).AddNew
            .Cells("Appli_Id").Value = Appli.CLIENT
            .Cells("Quota_Usage").ValueList = ListeUsageQuota(Appli.CLIENT)
            .Cells("Quota_Usage").Value = Usage.PERSONNEL
            .Cells("Quota_Debut").Value = Format(Now, "dd/MM/yy")
            .Cells("Quota_Fin").Value = Format(Now, "dd/MM/yy")
            .Cells("Quota_Id").Value = -1
            .Expanded = True
            .Activate()
        End With
        ' The parent row is committed before the child is added. Bands(1).AddNew adds under the
        ' active row, so the order Activate, UpdateData, AddNew matters.
        grdQuota.UpdateData()

        Dim rowBorne As UltraGridRow = grdQuota.Bands(1).AddNew
        rowBorne.Cells("Quota_Id").Value = -1
        ' The bounds are filled in for the client application, matching the default set on the
        ' parent.
        AfficheBornesQuota(Appli.CLIENT, rowBorne)
        grdQuota.UpdateData()

        ' The new row is appended last, so Rows.Count - 1 targets it.
        grdQuota.CellFocus(grdQuota.Rows.Count - 1, "Appli_Id")

    End Sub

    Private Sub BoutonsQuota_ModifierClick() Handles BoutonsQuota.ModifierClick
        grdQuota.ModeEdit = ModeEdit.Modifier
        ValideControlHote(True)
    End Sub

    Private Sub BoutonsQuota_SupprimerClick() Handles BoutonsQuota.SupprimerClick
        ' Exactly one selected row is required; none or several only show the selection message.
        If grdQuota.Selected.Rows.Count = 1 Then
            If MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSupprQuota"), Application.ProductName, MessageBoxButtons.YesNo) = DialogResult.Yes Then
                DeleteQuota()
            End If
        Else
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectQuota"), Application.ProductName, MessageBoxButtons.OK)
        End If
    End Sub


    Private Sub BoutonsQuota_ValiderClick() Handles BoutonsQuota.ValiderClick

        ' If validation fails, Cancel is set on the button bar and neither the grid mode nor
        ' ValideControlHote is reset, so the entry stays open for correction.
        If IsSaisieValideQuota() Then
            ' The insert-or-update choice reads the button bar's ModeEdit, not the grid's.
            If BoutonsQuota.ModeEdit = ModeEdit.Ajout Then
                InsertQuota()
            ElseIf BoutonsQuota.ModeEdit = ModeEdit.Modifier Then
                UpdateQuota()
            End If

            grdQuota.ModeEdit = ModeEdit.Aucun
            ValideControlHote(False)
        Else
            BoutonsQuota.Cancel = True
        End If

    End Sub

    Private Sub BoutonsQuota_AnnulerClick() Handles BoutonsQuota.AnnulerClick
        grdQuota.ModeEdit = ModeEdit.Aucun
        ValideControlHote(False)
        ' Redisplaying the list after resetting the mode replaces whatever was typed, including an
        ' unsaved row with Quota_Id -1.
        SelectListeQuota()
    End Sub

    Private Sub lnkPropagerQuota_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lnkPropagerQuota.Click

        ' Propagation works from exactly one selected quota; the three filter flags on the host
        ' picker are all turned off.
        If grdQuota.Selected.Rows.Count = 1 Then
            Dim frm As New frmHoteSelect

            frm.FiltreFicheBloque = False
            frm.FiltreFicheCache = False
            frm.FiltreFicheSupprime = False

            If frm.ShowDialog = DialogResult.OK AndAlso frm.Valeur.Trim <> "" Then
                ' The host count is the number of comma-separated entries in Valeur; for example
                ' "12,15,40" gives 3, which replaces [NBHOTES] in the message.
                If MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxPropagerQuota").Replace("[NBHOTES]", frm.Valeur.Split(",").Length.ToString), Application.ProductName, MessageBoxButtons.YesNo) = DialogResult.Yes Then
                    ' sHoteSelect is written just before the processing starts. The same field is
                    ' reused by the surcharge and planning propagation links.
                    sHoteSelect = frm.Valeur
                    StartTraitement(AddressOf Me.PropagerQuota, fMain.ProgressBar)
                End If
            End If
            ' The picker is disposed whatever the user answered.
            frm.Dispose()
            frm = Nothing
        Else
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectQuota"), Application.ProductName, MessageBoxButtons.OK)
        End If

    End Sub

    Private Sub cmdNettoyerQuota_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNettoyerQuota.Click

        If MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxNettoyerQuota"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = MsgBoxResult.Yes Then
            NettoyerQuota()
        End If

    End Sub

    Private Sub cmdCalculQuota_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCalculQuota.Click
        ' The calculation starts directly, without confirmation.
        CalculQuota()
    End Sub

#End Region

#Region "Majoration"

    ''' <summary>
    ''' Prevents two checked rows with the same application, usage and object. The key joins these
    ''' three values and the Selection text with "|". Example: with row A already checked as 1,
    ''' usage 2, object 5, checking row B with the same values gives the identical key "1|2|5|True";
    ''' B is unchecked again and the warning shown. Unchecking is never tested.
    ''' </summary>
    Private Sub grdMajoration_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdMajoration.CellChange
        If e.Cell.Column.Key.ToUpper = "Selection".ToUpper Then
            If CBool(e.Cell.Text) Then
                Dim row As UltraGridRow
                Dim key2 As String = e.Cell.Row.Cells("Appli_Id").Value & "|" & e.Cell.Row.Cells("Majoration_Usage").Value & "|" & e.Cell.Row.Cells("Majoration_Objet").Value & "|" & e.Cell.Text

                Dim key3 As String
                For Each row In grdMajoration.Rows
                    key3 = row.Cells("Appli_Id").Value & "|" & row.Cells("Majoration_Usage").Value & "|" & row.Cells("Majoration_Objet").Value & "|" & row.Cells("Selection").Text
                    ' The edited row is skipped by index so it does not match itself.
                    If row.Index <> e.Cell.Row.Index AndAlso key3 = key2 Then
                        e.Cell.Value = False
                        MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxMajorationUnique"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit For
                    End If
                Next

            End If
        End If
    End Sub

    Private Sub grdMajoration_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles grdMajoration.InitializeRow
        ' An application id of DBNull is treated as 0 when building the row's lists.
        Dim iAppli_Id As Integer = IIf(IsDBNull(e.Row.Cells("Appli_Id").Value), 0, e.Row.Cells("Appli_Id").Value)

        e.Row.Cells("Majoration_Usage").ValueList = ListeUsage(iAppli_Id)

        Dim vl As ValueList = ListeMajorationObjet(iAppli_Id)
        ' A blank item with a Nothing data value is inserted first, so the object can be left
        ' empty.
        vl.ValueListItems.Insert(0, Nothing, String.Empty)
        e.Row.Cells("Majoration_Objet").ValueList = vl
    End Sub

    '-- Boutons Majoration
    '-----------------------
    Private Sub BoutonsMajoration_ModifierClick() Handles BoutonsMajoration.ModifierClick
        ' Editing surcharges only sets ColonneSelect to "Selection"; Valider and Annuler both set
        ' it back to an empty string.
        grdMajoration.ColonneSelect = "Selection"
        ValideControlHote(True)
    End Sub

    Private Sub BoutonsMajoration_ValiderClick() Handles BoutonsMajoration.ValiderClick
        ' No input check is made before saving, unlike the quota and message tabs.
        UpdateMajoration()
        grdMajoration.ColonneSelect = ""
        ValideControlHote(False)
    End Sub

    Private Sub BoutonsMajoration_AnnulerClick() Handles BoutonsMajoration.AnnulerClick
        grdMajoration.ColonneSelect = ""
        ValideControlHote(False)
        ' The list is redisplayed so changed check marks are replaced by the list's state.
        SelectListeMajoration()
    End Sub

    '-- Propager
    '-------------
    Private Sub lnkPropagerMajoration_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lnkPropagerMajoration.Click
        Dim frmSelect As frmHoteSelect
        Dim frmMsgPropager As frmPropager

        ' One or more selected surcharges can be propagated, unlike quotas, which need exactly
        ' one.
        If grdMajoration.Selected.Rows.Count > 0 Then

            frmSelect = New frmHoteSelect
            frmMsgPropager = New frmPropager

            ' A capture of grdMajoration is taken before the host picker opens. The confirmation
            ' uses frmPropager, answered with Yes, rather than a MessageBox.
            frmMsgPropager.CaptureScreen(grdMajoration)

            frmSelect.FiltreFicheBloque = False
            frmSelect.FiltreFicheCache = False
            frmSelect.FiltreFicheSupprime = False

            If frmSelect.ShowDialog = DialogResult.OK AndAlso frmSelect.Valeur.Trim <> "" Then
                frmMsgPropager.Message = rmMessage.GetString(Me.Name & ".MsgBoxPropagerMajoration").Replace("[NBHOTES]", frmSelect.Valeur.Split(",").Length.ToString)
                If frmMsgPropager.ShowDialog = DialogResult.Yes Then
                    sHoteSelect = frmSelect.Valeur
                    StartTraitement(AddressOf Me.PropagerMajoration, fMain.ProgressBar)
                End If
            End If

            ' Only the picker is disposed here.
            frmSelect.Dispose()
            frmSelect = Nothing
        Else
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectMajoration"), Application.ProductName, MessageBoxButtons.OK)
        End If
    End Sub

#End Region

#Region "MajorationHisto"

    '-- Annee
    '----------
    Private Sub dtMajorationHisto_ValueChanged()
        ' Reloads the history list for the current period.
        SelectListeMajorationHistorique()
    End Sub

    '-- Boutons MajorationHisto
    '----------------------------
    Private Sub BoutonsMajorationHisto_AjouterClick() Handles BoutonsMajorationHisto.AjouterClick
        ' Cancel is set at once, so the button bar does not stay in add mode; the whole entry
        ' happens in frmHoteMajoration.
        BoutonsMajorationHisto.Cancel = True
        ' At least one surcharge must be selected in grdMajoration; otherwise a fixed French
        ' warning is shown.
        If grdMajoration.NbSelect > 0 Then
            Dim frm As New frmHoteMajoration

            frm.Etab_Id = cboEtab.Value
            frm.Hote_Id = Hote_Id
            frm.Hote_Elecom = fMain.HoteElecom

            ' The displayed period is widened to include the new action date before reloading. For
            ' example, with a period 01/03 to 31/03 and an action on 15/02, DateDebut becomes
            ' 15/02. Only one bound moves per addition.
            If frm.ShowDialog = DialogResult.OK Then

                ' Contrôle dates
                If frm.Date_Action < dtMajorationHisto.DateDebut Then
                    dtMajorationHisto.DateDebut = frm.Date_Action
                ElseIf frm.Date_Action > dtMajorationHisto.DateFin Then
                    dtMajorationHisto.DateFin = frm.Date_Action
                End If

                SelectListeMajorationHistorique()

                ' Actualiser runs after the history reload.
                Actualiser()

            End If
        Else
            MessageBox.Show("Aucune majoration d'attribuée à cet hote.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    Private Sub BoutonsMajorationHisto_SupprimerClick() Handles BoutonsMajorationHisto.SupprimerClick
        If grdMajorationHisto.Selected.Rows.Count > 0 Then
            Dim Message As String
            ' For one selected row: a day row (band 0) with more than one child gets the
            ' several-on-this-day message, anything else gets the single-entry message. In both
            ' cases the day text and " ?" are appended.
            If grdMajorationHisto.Selected.Rows.Count = 1 Then
                If grdMajorationHisto.Selected.Rows(0).Band.Index = 0 AndAlso grdMajorationHisto.Selected.Rows(0).ChildBands(0).Rows.Count > 1 Then
                    Message = rmMessage.GetString(Me.Name & ".MsgBoxSupprNMajorationHistoJour")
                    Message = Message & grdMajorationHisto.Selected.Rows(0).Cells("Jour").Text & " ?"
                Else
                    Message = rmMessage.GetString(Me.Name & ".MsgBoxSuppr1MajorationHisto")
                    Message = Message & grdMajorationHisto.Selected.Rows(0).Cells("Jour").Text & " ?"
                End If
            Else
                ' For several rows the message key depends on the band of the first selected row,
                ' and [NBMAJO] becomes the selected count.
                If grdMajorationHisto.Selected.Rows(0).Band.Index = 0 Then
                    Message = rmMessage.GetString(Me.Name & ".MsgBoxSupprMajorationHisto")
                    Message = Message.Replace("[NBMAJO]", grdMajorationHisto.Selected.Rows.Count.ToString)
                Else
                    Message = rmMessage.GetString(Me.Name & ".MsgBoxSupprNMajorationHisto")
                    Message = Message.Replace("[NBMAJO]", grdMajorationHisto.Selected.Rows.Count.ToString)
                End If
            End If
            If MessageBox.Show(Message, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.Yes Then
                ' Deletability is checked only after the first confirmation. A second, three-way
                ' question decides whether related passages go too: Yes deletes them, No keeps
                ' them, Cancel deletes nothing.
                If IsMajorationSupprimable() Then
                    Select Case MessageBox.Show("Voulez-vous également supprimer le ou les éventuels passages " & _
                                                    "associés ?", Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                        Case DialogResult.Yes
                            DeleteMajorationHisto(True)
                        Case DialogResult.No
                            DeleteMajorationHisto(False)
                    End Select
                Else
                    MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSupprMajorationImpossibleFacture"), Application.ProductName, MessageBoxButtons.OK)
                End If
            End If
        Else
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectMajoration"), Application.ProductName, MessageBoxButtons.OK)
        End If
    End Sub

    ' Impression
    '-----------
    Private Sub cmdImprimerMajorationHisto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimerMajorationHisto.Click
        ' Printing runs through StartTraitement with the main progress bar.
        StartTraitement(AddressOf Me.EditionMajoration, fMain.ProgressBar)
    End Sub

#End Region

#Region "PlanningPresence"

    ''' <summary>
    ''' Days are toggled in the calendar's Holidays collection, which holds the marked days. Outside
    ''' edit mode the selection is dropped and the button bar flashes instead.
    ''' </summary>
    Private Sub calPlanningPresence_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles calPlanningPresence.MouseUp

        If BoutonsPlanningPresence.ModeEdit = ModeEdit.Aucun Then
            calPlanningPresence.CalendarInfo.SelectedDateRanges.Clear()
            BoutonsPlanningPresence.Flash()
            Exit Sub
        End If

        If e.Button = MouseButtons.Left AndAlso calPlanningPresence.CalendarInfo.SelectedDateRanges.Count > 0 AndAlso calPlanningPresence.CalendarInfo.SelectedDateRanges(0).Days.Count > 0 Then

            Dim dayRange As Infragistics.Win.UltraWinSchedule.Day
            Dim dateindex As Integer

            For Each dayRange In calPlanningPresence.CalendarInfo.SelectedDateRanges(0).Days

                ' GetIndex gives -1 for an unmarked date, which is then added, and otherwise its
                ' position, which is removed. Example: selecting three days where only the middle
                ' one is marked adds the first and third and removes the middle.
                dateindex = GetIndex(dayRange.Date)
                If dateindex = -1 Then
                    calPlanningPresence.CalendarInfo.Holidays.Add(dayRange.Date, dayRange.Date.ToString)
                Else
                    calPlanningPresence.CalendarInfo.Holidays.RemoveAt(dateindex)
                End If

            Next

            ' Clearing the selection means the next mouse-up toggles only the newly selected days.
            calPlanningPresence.CalendarInfo.SelectedDateRanges.Clear()

        End If

    End Sub

    '-- Boutons PlanningPresence
    '-----------------------------
    Private Sub BoutonsPlanningPresence_ModifierClick() Handles BoutonsPlanningPresence.ModifierClick
        ValideControlHote(True)
    End Sub

    Private Sub BoutonsPlanningPresence_ValiderClick() Handles BoutonsPlanningPresence.ValiderClick

        ' Only Modifier mode writes to storage; a failed check sets Cancel and leaves the entry
        ' open.
        If IsSaisieValidePlanningPresence() Then
            If BoutonsPlanningPresence.ModeEdit = ModeEdit.Modifier Then
                UpdatePlanningPresence()
            End If
            ValideControlHote(False)
        Else
            BoutonsPlanningPresence.Cancel = True
        End If

    End Sub

    Private Sub BoutonsPlanningPresence_AnnulerClick() Handles BoutonsPlanningPresence.AnnulerClick
        ValideControlHote(False)
        ' Redisplaying the planning undoes marks toggled since Modifier.
        SelectPlanning()
    End Sub

    Private Sub BoutonsPlanningPresence_SupprimerClick() Handles BoutonsPlanningPresence.SupprimerClick
        If MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSupprPlanning"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            DeletePlanningPresence()
        End If
    End Sub

    'Propager
    '---------
    Private Sub lnkPropagerPlanning_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lnkPropagerPlanning.Click
        ' Unlike quotas and surcharges, no grid selection is needed; the host picker opens
        ' directly.
        Dim frm As New frmHoteSelect

        frm.FiltreFicheBloque = False
        frm.FiltreFicheCache = False
        frm.FiltreFicheSupprime = False

        If frm.ShowDialog = DialogResult.OK AndAlso frm.Valeur.Trim <> "" Then
            If MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxPropagerPlanning").Replace("[NBHOTES]", frm.Valeur.Split(",").Length.ToString), Application.ProductName, MessageBoxButtons.YesNo) = DialogResult.Yes Then
                sHoteSelect = frm.Valeur
                StartTraitement(AddressOf Me.PropagerPlanning, fMain.ProgressBar)
            End If
        End If
        frm.Dispose()
        frm = Nothing
    End Sub

    Private Sub cmdPlanningEffacer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPlanningEffacer.Click
        ' All marks are removed first. In view 0 the calendar stays empty. In the other view every
        ' date from MinDate to MaxDate inclusive gets one mark, one per day.
        calPlanningPresence.CalendarInfo.Holidays.Clear()

        If optPresenceAbsence.Value = 0 Then

        Else
            Dim dtDate As Date

            dtDate = calPlanningPresence.CalendarInfo.MinDate
            While dtDate <= calPlanningPresence.CalendarInfo.MaxDate
                calPlanningPresence.CalendarInfo.Holidays.Add(dtDate, dtDate.Date.ToString)
                dtDate = dtDate.AddDays(1)
            End While

        End If

    End Sub

    ''' <summary>
    ''' Switches between the presence and absence views. It swaps the labels, the button text (split
    ''' over two lines with CR LF) and its tooltip, and saves the choice in ConfigTS under
    ''' bVisuPresenceSousFormeAbsence. The planning is then redisplayed in the chosen view.
    ''' </summary>
    Private Sub optPresenceAbsence_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optPresenceAbsence.ValueChanged
        Dim uttInfo As UltraToolTipInfo = New UltraToolTipInfo

        If optPresenceAbsence.Value = 0 Then
            lblPresent1.Visible = True
            lblPresent2.Visible = True
            lblAbsent1.Visible = False
            lblAbsent2.Visible = False
            cmdPlanningEffacer.Text = "Effacer les" & Chr(13) & Chr(10) & "présences"
            uttInfo.ToolTipText = "Effacer toutes les présences"
            ToolTip.SetUltraToolTip(cmdPlanningEffacer, uttInfo)
            ConfigTS.Value("bVisuPresenceSousFormeAbsence") = False

        Else
            lblPresent1.Visible = False
            lblPresent2.Visible = False
            lblAbsent1.Visible = True
            lblAbsent2.Visible = True
            cmdPlanningEffacer.Text = "Effacer les" & Chr(13) & Chr(10) & "absences"
            uttInfo.ToolTipText = "Effacer toutes les absences"
            ToolTip.SetUltraToolTip(cmdPlanningEffacer, uttInfo)
            ConfigTS.Value("bVisuPresenceSousFormeAbsence") = True

        End If

        SelectPlanning()

    End Sub

#End Region

    ''' <summary>
    ''' The bank details control reports its entry mode, and the form follows it before
    ''' GererImagePrelev runs.
    ''' </summary>
    Private Sub ctrlHoteRib_ModeSaisieChanged(ByVal Saisie As Boolean) Handles ctrlHoteRib.ModeSaisieChanged
        ValideControlHote(Saisie)
        GererImagePrelev()
    End Sub

#Region "Message"

    'Boutons Messages
    '---------------------
    Private Sub BoutonsMessage_AjouterClick() Handles BoutonsMessage.AjouterClick
        grdMessage.ModeEdit = ModeEdit.Ajout
        ValideControlHote(True)
        grdMessage.Bands(0).AddNew()
        ' A new message is shown from today to tomorrow (dd/MM/yyyy strings), has no read date and
        ' is not acknowledged; Rows.Count - 1 is the row just added.
        grdMessage.Rows(grdMessage.Rows.Count - 1).Cells("Message_Aff_Debut").Value = Format(Date.Now, "dd/MM/yyyy").ToString
        grdMessage.Rows(grdMessage.Rows.Count - 1).Cells("Message_Aff_Fin").Value = Format(Date.Now.AddDays(1), "dd/MM/yyyy").ToString
        grdMessage.Rows(grdMessage.Rows.Count - 1).Cells("Message_Date_Lecture").Value = DBNull.Value
        grdMessage.Rows(grdMessage.Rows.Count - 1).Cells("Message_Acquitte").Value = False
        grdMessage.CellFocus(grdMessage.Rows.Count - 1, "Message_Lib")
    End Sub

    Private Sub BoutonsMessage_ModifierClick() Handles BoutonsMessage.ModifierClick
        grdMessage.ModeEdit = ModeEdit.Modifier
        ValideControlHote(True)
    End Sub

    Private Sub BoutonsMessage_SupprimerClick() Handles BoutonsMessage.SupprimerClick
        ' Several messages can be deleted at once; only the number selected is checked.
        If grdMessage.Selected.Rows.Count > 0 Then
            If MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSupprMessage"), Application.ProductName, MessageBoxButtons.YesNo) = DialogResult.Yes Then
                DeleteMessage()
            End If
        Else
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectMessage"), Application.ProductName, MessageBoxButtons.OK)
        End If
    End Sub

    Private Sub BoutonsMessage_ValiderClick() Handles BoutonsMessage.ValiderClick

        ' The insert-or-update choice reads the button bar's ModeEdit; a failed check sets Cancel
        ' and leaves the grid in edit mode.
        If IsSaisieValideMessage() Then

            If BoutonsMessage.ModeEdit = ModeEdit.Ajout Then
                InsertMessage()
            ElseIf BoutonsMessage.ModeEdit = ModeEdit.Modifier Then
                UpdateMessage()
            End If

            grdMessage.ModeEdit = ModeEdit.Aucun
            ValideControlHote(False)
        Else
            BoutonsMessage.Cancel = True
        End If
    End Sub

    Private Sub BoutonsMessage_AnnulerClick() Handles BoutonsMessage.AnnulerClick
        grdMessage.ModeEdit = ModeEdit.Aucun
        ValideControlHote(False)
        ' Redisplaying the messages replaces unsaved rows and edits.
        SelectListeMessage()
    End Sub

#End Region

End Class
