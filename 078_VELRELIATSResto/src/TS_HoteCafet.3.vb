' Partial user control for one host's cafeteria page: it shows the passage history, the yearly
' summary and the configuration of profile, tariff and meal rights, with printing and propagation
' to other hosts. Load wires the tab, period and option handlers only outside the designer, and
' each tab is reloaded through ChargeCafet when it is selected. Configuration editing follows a
' fixed cycle: Modifier snapshots the rights grid into htOldValue and attaches the tariff combo
' handler, then Valider saves, logs the difference and reloads, while Annuler just reloads. Both
' end by detaching the tariff combo handler. The history buttons add or delete passages through
' dialogs and then widen the period or refresh the main window.
Partial Public Class TS_HoteCafet
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Each property only reads or writes its backing field without reloading anything; load
    ''' methods such as ChargeTabPageConfiguration read the fields, so a change takes effect at the
    ''' next reload.
    ''' </summary>
    Public Property Etab_Id() As Integer
        Get
            Return _Etab_Id
        End Get
        Set(ByVal Value As Integer)
            _Etab_Id = Value
        End Set
    End Property
    Public Property Hote_EleCom() As [Global].TypeHote
        Get
            Return _Hote_EleCom
        End Get
        Set(ByVal Value As [Global].TypeHote)
            _Hote_EleCom = Value
        End Set
    End Property
    Public Property Hote_Id() As Integer
        Get
            Return _Hote_Id
        End Get
        Set(ByVal Value As Integer)
            _Hote_Id = Value
        End Set
    End Property
    Public Property Hote_Regime() As Integer
        Get
            Return _Hote_Regime
        End Get
        Set(ByVal Value As Integer)
            _Hote_Regime = Value
        End Set
    End Property
    Public Property Hote_Mode() As [Global].Mode
        Get
            Return _Hote_Mode
        End Get
        Set(ByVal Value As [Global].Mode)
            _Hote_Mode = Value
        End Set
    End Property
    Public Property Hote_Fiche_Bloque() As Boolean
        Get
            Return _Hote_Fiche_Bloque
        End Get
        Set(ByVal Value As Boolean)
            _Hote_Fiche_Bloque = Value
        End Set
    End Property
    Public Property DivisionSortante() As Boolean
        Get
            Return _DivisionSortante
        End Get
        Set(ByVal Value As Boolean)
            _DivisionSortante = Value
        End Set
    End Property

    Public Property DateDebutAnneeSco() As Date
        Get
            Return _DateDebutAnneeSco
        End Get
        Set(ByVal Value As Date)
            _DateDebutAnneeSco = Value
        End Set
    End Property
    Public Property DateFinAnneeSco() As Date
        Get
            Return _DateFinAnneeSco
        End Get
        Set(ByVal Value As Date)
            _DateFinAnneeSco = Value
        End Set
    End Property


    Private Sub TS_HoteCafet_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Handlers are attached here rather than declared with Handles, so they do not fire in the
        ' designer and do not fire before the period and anomaly list are initialised.
        If Not Me.DesignMode Then
            Me.dtCafetHisto.InitPeriode(VELRELIA.ControlsLook.TS_Periode.InitDate.PremierOuDernierePassageHote)
            Me.ListAnomalieCafet = [Global].Liste.ListeAnomalie()
            AddHandler Me.tabCafet.SelectedTabChanged, AddressOf tabCafet_SelectedTabChanged
            AddHandler Me.dtCafetHisto.ValueChanged, AddressOf dtCafetHisto_ValueChanged
            AddHandler Me.optTypeCafetAnnuel.ValueChanged, AddressOf optTypeCafetAnnuel_ValueChanged
        End If
    End Sub

    Private Sub tabCafet_PerformingAction(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.PerformingActionEventArgs) Handles tabCafet.PerformingAction
        ' Cancels next and previous tab moves, by command or keyboard, so the user can change tab
        ' only by clicking a tab directly.
        If e.Action = Infragistics.Win.UltraWinTabControl.UltraTabControlAction.GoToNextTab Or e.Action = Infragistics.Win.UltraWinTabControl.UltraTabControlAction.GoToPreviousTab Or e.Action = Infragistics.Win.UltraWinTabControl.UltraTabControlAction.KeyboardGoToNextTab Or e.Action = Infragistics.Win.UltraWinTabControl.UltraTabControlAction.KeyboardGoToPreviousTab Then
            e.Cancel = True
        End If
    End Sub

    Private Sub tabCafet_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs)
        ' A tab is reloaded when its Tag is Nothing or False; a tab whose Tag is True keeps its
        ' current content.
        If Me.tabCafet.SelectedTab.Tag Is Nothing Or Not Me.tabCafet.SelectedTab.Tag Then
            ChargeCafet()
        End If
    End Sub

    Private Sub tabPageCafetConfiguration_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tabPageCafetConfiguration.MouseDown
        ' e.Location is in the tab page's client coordinates, the same space as the groups'
        ' Bounds, so this catches presses that land over either group but reach the page itself.
        Dim RecGrpProfil As Rectangle
        RecGrpProfil = grpProfil.Bounds
        If RecGrpProfil.Contains(e.Location) Then
            ' Flashing the configuration buttons points the user to Modifier before anything can
            ' be edited.
            Me.BoutonsCafetConfiguration.Flash()
        Else
            RecGrpProfil = Me.grpTarif.Bounds
            If RecGrpProfil.Contains(e.Location) Then
                Me.BoutonsCafetConfiguration.Flash()
            End If
        End If
    End Sub

    Private Sub grdCafetDroitResto_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grdCafetDroitResto.MouseDown
        Me.BoutonsCafetConfiguration.Flash()
    End Sub

    Private Sub lnkPropagerProfil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lnkPropagerProfil.Click
        ' Propagates the whole profile: AllProfil is True and Value is the combined profile
        ' returned by HoteProfilCafet.
        Dim frmPropag As New VELRELIA.Forms.frmPropager
        Dim Profil As New VELRELIA.Forms.frmPropager.structProfil
        Profil.AllProfil = True
        Profil.Value = HoteProfilCafet()
        ' The screen capture of the profile group is taken before the propagation form opens, so
        ' the form shows the group as it is on screen.
        frmPropag.CaptureScreen(Me.grpProfil.RectangleToScreen(Me.grpProfil.ClientRectangle))
        frmPropag.PropagerProfil(Me._Etab_Id, [Global].Appli.Hote, Profil)
    End Sub

    Private Sub chkHoteProfilCafet1_PropagerClick(ByVal sender As System.Object, ByVal rec As System.Drawing.Rectangle) Handles chkHoteProfilCafet2.PropagerClick, chkHoteProfilCafet1.PropagerClick, chkHoteProfilCafet3.PropagerClick
        Dim frmPropag As New VELRELIA.Forms.frmPropager
        Dim Profil As New VELRELIA.Forms.frmPropager.structProfil
        ' Propagates one profile box only; Value is the bit of that box (1, 2 or 4) and Check is
        ' its current state. For example, clicking chkHoteProfilCafet3 while it is ticked sends
        ' Value 4 with Check True. A sender with any other name leaves Value at its default.
        Profil.AllProfil = False
        Profil.Check = CType(sender, VELRELIA.ControlsLook.TS_CheckPropager).Checked
        Select Case sender.Name
            Case "chkHoteProfilCafet1"
                Profil.Value = 1
            Case "chkHoteProfilCafet2"
                Profil.Value = 2
            Case "chkHoteProfilCafet3"
                Profil.Value = 4
        End Select
        frmPropag.CaptureScreen(rec)
        frmPropag.PropagerProfil(Me._Etab_Id, [Global].Appli.Hote, Profil)
    End Sub

    Private Sub lnkPropagerPlageHoraire_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lnkPropagerPlageHoraire.Click
        Dim frmSelect As New VELRELIA.Forms.frmHoteSelect
        Dim frmPropag As New VELRELIA.Forms.frmPropager
        ' The capture covers the rights grid and the recap grid together, taken before any dialog
        ' opens so neither dialog hides them.
        Dim r As Rectangle = Me.grdCafetDroitResto.RectangleToScreen(Me.grdCafetDroitResto.ClientRectangle)
        r = Rectangle.Union(r, Me.grdRecap.RectangleToScreen(Me.grdRecap.ClientRectangle))
        frmPropag.CaptureScreen(r)
        ' Blocked, hidden and deleted hosts are all offered for selection.
        frmSelect.FiltreFicheBloque = False
        frmSelect.FiltreFicheCache = False
        frmSelect.FiltreFicheSupprime = False
        If frmSelect.ShowDialog = DialogResult.OK Then
            If frmSelect.Valeur.Trim <> "" Then
                ' Valeur is a comma-separated list of host ids, so the count is the number of
                ' pieces: "12,15,20" gives 3 in place of [NBHOTES].
                frmPropag.Message = rmMessage.GetString("TS_HoteCafet.MsgBoxPropagerPlageHoraire").Replace("[NBHOTES]", frmSelect.Valeur.Split(","c).Length.ToString)
                If frmPropag.ShowDialog = DialogResult.Yes Then
                    ' PropagerPlageHoraire takes no arguments, so the selected hosts are handed
                    ' over through _HoteSelects before the background task starts on the main
                    ' progress bar.
                    Me._HoteSelects = frmSelect.Valeur
                    CType(Me.ParentForm, VELRELIA.Forms.FormTS).StartTraitement(AddressOf PropagerPlageHoraire, [Global].Variables.fMain.ProgressBar)
                End If
            End If
        End If
        frmSelect.Dispose()
        frmSelect = Nothing
    End Sub

    ''' <summary>
    ''' This handler is attached only while the configuration is in edit mode, by ModifierClick, and
    ''' detached by ValiderClick and AnnulerClick, so loading the combo outside editing does not run
    ''' it.
    ''' </summary>
    Private Sub cboCafetTarif_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs)
        Me.clsTarif.SelectGridTarif(Me.grdCafetTarif, CInt(Me.cboCafetTarif.Value))
        ' Clears the empty-tariff error that ValiderClick sets as soon as a tariff is shown.
        If Me.cboCafetTarif.Text <> String.Empty Then
            Me.ErrorProvider.SetError(Me.cboCafetTarif, String.Empty)
        End If
        If Not Me.cboCafetTarif.DisplayLayout.ActiveRow Is Nothing Then
            ' Tarif_Couleur holds an ARGB integer; it colours the combo in both the enabled and
            ' the disabled state, so the colour stays visible after editing ends.
            If Not IsDBNull(Me.cboCafetTarif.DisplayLayout.ActiveRow.Cells("Tarif_Couleur").Value) Then
                Me.cboCafetTarif.Appearance.BackColor = Color.FromArgb(CInt(Me.cboCafetTarif.DisplayLayout.ActiveRow.Cells("Tarif_Couleur").Value))
                Me.cboCafetTarif.Appearance.BackColorDisabled = Color.FromArgb(CInt(Me.cboCafetTarif.DisplayLayout.ActiveRow.Cells("Tarif_Couleur").Value))

            End If
        End If
    End Sub

    Private Sub BoutonsCafetConfiguration_ModifierClick() Handles BoutonsCafetConfiguration.ModifierClick
        ' The snapshot must be taken before any change in the grid, since InsertEventFiche
        ' compares against it when the edit is validated.
        MemoValueControl()
        Me.grdCafetDroitResto.ColonneSelect = "Selection"
        Me.grdCafetDroitResto.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Modif
        RaiseEvent ModeSaisieChanged(True)
        AddHandler Me.cboCafetTarif.RowSelected, AddressOf Me.cboCafetTarif_RowSelected
    End Sub

    Private Sub BoutonsCafetConfiguration_ValiderClick() Handles BoutonsCafetConfiguration.ValiderClick
        ' Without a tariff the validation is refused: Cancel keeps the buttons in edit mode and
        ' the error is shown next to the combo.
        If Me.cboCafetTarif.Value Is Nothing Then
            Me.BoutonsCafetConfiguration.Cancel = True
            Me.ErrorProvider.SetError(Me.cboCafetTarif, Me.rmMessage.GetString("TS_HoteCafet.erreur_tarifvide"))
            Exit Sub
        End If
        ' The order matters: tariff, profile and rights are saved first, then InsertEventFiche
        ' reads the grid's Selection column against htOldValue, and only afterwards does
        ' ChargeCafet reload the grid and lose the edited values.
        Me.clsTarif.UpdateTarif(CInt(Me.cboCafetTarif.Value))
        Me.ErrorProvider.SetError(Me.cboCafetTarif, String.Empty)

        Me.grdCafetDroitResto.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Aucun
        UpdateProfilCafet()
        UpdateHoteDroitResto()
        InsertEventFiche()
        Me.grdCafetDroitResto.ColonneSelect = ""
        RaiseEvent ModeSaisieChanged(False)
        RaiseEvent ConfigCafetChanged()
        ' Reloading redraws the page from saved data after the edit has been written.
        Me.ChargeCafet()
        RemoveHandler Me.cboCafetTarif.RowSelected, AddressOf Me.cboCafetTarif_RowSelected
    End Sub

    Private Sub BoutonsCafetConfiguration_AnnulerClick() Handles BoutonsCafetConfiguration.AnnulerClick
        ' Nothing is saved; ChargeCafet reloads the saved data, which throws away the changes made
        ' in the grid.
        Me.grdCafetDroitResto.ColonneSelect = ""
        Me.grdCafetDroitResto.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Aucun
        RaiseEvent ModeSaisieChanged(False)
        RaiseEvent ConfigCafetChanged()
        Me.ChargeCafet()
        RemoveHandler Me.cboCafetTarif.RowSelected, AddressOf Me.cboCafetTarif_RowSelected
    End Sub

    Private Sub cboSemaine_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSemaine.ValueChanged
        ' Week 0 is the "Toutes" entry built in ChargeTabPageConfiguration; any other value
        ' reloads the rights grid and the recap for that week only.
        clsDroitResto.SelectListeDroitResto(Me.grdCafetDroitResto, Me.grdRecap, [Global].Appli.Hote, CInt(cboSemaine.Value))
    End Sub
    Private Sub grdRecap_BeforeSortChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeSortChangeEventArgs) Handles grdRecap.BeforeSortChange
        ' The recap keeps the row order it was loaded with; user sorting is refused.
        e.Cancel = True
    End Sub

    Private Sub cmdAccesPermis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAccesPermis.Click
        Dim frmAcces As New VELRELIA.Forms.frmAccesPermis

        frmAcces.Etab_Id = Me._Etab_Id
        frmAcces.Appli_Id = [Global].Appli.Hote
        frmAcces.Hote_Id = Me._Hote_Id
        frmAcces.Hote_Elecom = Me._Hote_EleCom
        frmAcces.Carte_Pass = Me._Carte_Pass
        frmAcces.ShowDialog()
    End Sub

#Region "Gestion de l'historique cafet"

    ''' <summary>
    ''' No parameters: it is attached with AddHandler in Load, which lets Visual Basic accept a
    ''' handler that omits the event's arguments.
    ''' </summary>
    Private Sub dtCafetHisto_ValueChanged()
        SelectCafetHistorique()
    End Sub

    Private Sub BoutonsCafetHistorique_AjouterClick() Handles BoutonsCafetHistorique.AjouterClick
        ' Outside simulation mode a passage can be added only when the account link check does not
        ' report NonLieALaPersonne; otherwise the add is cancelled with a warning.
        If Me._Hote_Mode <> [Global].Mode.Simulation AndAlso [Global].VerifConfig.VerifLiaisonCompte() = [Global].VerifConfig.Result.NonLieALaPersonne Then
            MessageBox.Show(Me.rmMessage.GetString("TS_HoteCafet.MsgBoxLiaisonCompteHS"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.BoutonsCafetHistorique.Cancel = True
            Exit Sub
        End If

        Dim frmHPass As New frmHotePassage
        frmHPass.Hote_Id = Me._Hote_Id
        frmHPass.Appli_Id = [Global].Appli.Hote
        frmHPass.Etab_Id = Me._Etab_Id
        frmHPass.SelectHoteVisible = False
        ' Cancel is set before the dialog in every case, so the button control never adds a row
        ' itself; the passage is written by InsertCafetPassage instead.
        Me.BoutonsCafetHistorique.Cancel = True
        If frmHPass.ShowDialog = Windows.Forms.DialogResult.OK Then
            InsertCafetPassage(frmHPass.Date_Action, frmHPass.Usage, frmHPass.Borne, frmHPass.Montant, frmHPass.Nombre, frmHPass.Detail, frmHPass.PltStd, frmHPass.Aide, frmHPass.ListeArticlesCafet)
            ' The period is widened to include the new passage, for example a passage dated before
            ' DateDebut becomes the new start. Changing the period raises ValueChanged, which
            ' reloads the history.
            If frmHPass.Date_Action < Me.dtCafetHisto.DateDebut Then
                Me.dtCafetHisto.DateDebut = frmHPass.Date_Action
            ElseIf frmHPass.Date_Action > Me.dtCafetHisto.DateFin Then
                Me.dtCafetHisto.DateFin = frmHPass.Date_Action
            End If
            [Global].Variables.fMain.RefreshHote()
        End If
    End Sub

    Private Sub BoutonsCafetHistorique_SupprimerClick() Handles BoutonsCafetHistorique.SupprimerClick
        If Me.grdCafetHistorique.Selected.Rows.Count > 0 Then
            ' Only day rows (band 0) and passage rows (band 1) can be deleted; only the first
            ' selected row's band is checked.
            If Me.grdCafetHistorique.Selected.Rows(0).Band.Index > 1 Then Exit Sub
            Dim strMessage As String
            If Me.grdCafetHistorique.Selected.Rows.Count = 1 Then
                ' A single day row holding more than one passage asks to delete all passages of
                ' that day. Any other single row uses the one-passage message, both followed by
                ' the Jour text.
                If Me.grdCafetHistorique.Selected.Rows(0).Band.Index = 0 AndAlso _
                 Me.grdCafetHistorique.Selected.Rows(0).ChildBands(0).Rows.Count > 1 Then
                    strMessage = Me.rmMessage.GetString("TS_HoteCafet.MsgBoxSupprNCafetPassageJour")
                    strMessage &= Me.grdCafetHistorique.Selected.Rows(0).Cells("Jour").Text & " ?"
                Else
                    strMessage = Me.rmMessage.GetString("TS_HoteCafet.MsgBoxSuppr1CafetPassage")
                    strMessage &= Me.grdCafetHistorique.Selected.Rows(0).Cells("Jour").Text & " ?"
                End If
            Else
                ' With several rows, [NBCAFET] becomes the number of selected rows, for example 3,
                ' in the day or passage wording chosen by the first row's band.
                If Me.grdCafetHistorique.Selected.Rows(0).Band.Index = 0 Then
                    strMessage = Me.rmMessage.GetString("TS_HoteCafet.MsgBoxSupprCafetPassage")
                    strMessage = strMessage.Replace("[NBCAFET]", Me.grdCafetHistorique.Selected.Rows.Count.ToString)
                Else
                    strMessage = Me.rmMessage.GetString("TS_HoteCafet.MsgBoxSupprNCafetPassage")
                    strMessage = strMessage.Replace("[NBCAFET]", Me.grdCafetHistorique.Selected.Rows.Count.ToString)
                End If
            End If
            If MessageBox.Show(strMessage, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Yes Then
                ' Deletion goes ahead only when IsCafetPassageSupprimable allows it; otherwise the
                ' user is told the passages cannot be removed because of invoicing.
                If IsCafetPassageSupprimable() Then
                    DeleteCafetPassage()
                Else
                    MessageBox.Show(rmMessage.GetString("frmCafet.MsgBoxSupprCafetPassageImpossibleFacture"), Application.ProductName, MessageBoxButtons.OK)
                End If
            End If
        Else
            MessageBox.Show(Me.rmMessage.GetString("TS_HoteCafet.MsgBoxSelectCafetPassage"), Application.ProductName, MessageBoxButtons.OK)
        End If
    End Sub

    Private Sub grdCafetHistorique_BeforeRowExpanded(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableRowEventArgs) Handles grdCafetHistorique.BeforeRowExpanded
        ' Day rows are formatted for anomalies once, on their first expansion; the "Vu" tag stops
        ' the formatting from running again on later expansions.
        If e.Row.Tag Is Nothing Then
            If e.Row.Band.Index = 0 Then
                FormatAnomalie(e.Row)
                e.Row.Tag = "Vu"
            End If
        End If
    End Sub

#Region "Edition Historique"

    Private Sub cmdPrintHistoCafet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrintHistoCafet.Click
        Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Sablier)
        ' The report data is written to EditionDir\5023.xml, where 5023 is the report id also
        ' passed to PrintEtat, so each print replaces the previous file.
        Dim path As String = [Global].Variables.EditionDir & "\"
        Dim ds As DataSet = Me.EditionHistoResto()
        Dim id_edit As Integer = 5023
        path &= id_edit.ToString & ".xml"
        ' A Nothing dataset or an empty first table shows the no-data message and prints nothing.
        If ds Is Nothing OrElse ds.Tables(0).Rows.Count = 0 Then
            MessageBox.Show(rmMessage.GetString("TS_HoteCafet.MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            Try
                ' Any old file is removed before WriteXml writes the data with its schema for the
                ' report.
                If System.IO.File.Exists(path) Then System.IO.File.Delete(path) 'Sauvegarde des données
                ds.WriteXml(path, XmlWriteMode.WriteSchema)
                Dim frm As New VELRELIA.Crystal.frmCrystal
                Dim subTitle As String = "HISTORIQUE A LA CAFETERIA" & vbNewLine & _
                           "Période du " & Me.dtCafetHisto.DateDebut.ToShortDateString & _
                           " au " & Me.dtCafetHisto.DateFin.ToShortDateString
                ' The report receives the host information from GetHoteInfos plus the period shown
                ' on screen.
                Dim param As Hashtable = [Global].Data.GetHoteInfos(Me._Hote_Id)
                param.Add("DateDebut", Me.dtCafetHisto.DateDebut)
                param.Add("DateFin", Me.dtCafetHisto.DateFin)
                frm.PrintEtat(id_edit, Me._Etab_Id, subTitle, param)
                frm.ShowDialog()
                frm.Dispose()
            Catch x As Exception
                ' Any failure in writing, loading or showing the report is reported in a message
                ' box, and the default cursor is still restored below.
                MessageBox.Show(x.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
        Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Default)
    End Sub


    ''' <summary>
    ''' Same sequence as the history print, with report id 5018, a subtitle naming the school year
    ''' for the current date, and the account balance as an extra parameter.
    ''' </summary>
    Private Sub cmdPrintCafetAnnuel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrintCafetAnnuel.Click
        Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Sablier)
        Dim path As String = [Global].Variables.EditionDir & "\"
        Dim ds As DataSet = Me.EditionCafetAnnuel()
        Dim id_edit As Integer = 5018
        path &= id_edit.ToString & ".xml"
        If ds Is Nothing OrElse ds.Tables(0).Rows.Count = 0 Then
            MessageBox.Show(rmMessage.GetString("TS_HoteCafet.MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            Try
                If System.IO.File.Exists(path) Then System.IO.File.Delete(path) 'Sauvegarde des données
                ds.WriteXml(path, XmlWriteMode.WriteSchema)
                Dim frm As New VELRELIA.Crystal.frmCrystal
                Dim subTitle As String = "HISTORIQUE ANNUEL CAFETERIA"
                subTitle &= vbNewLine & "Année Scolaire " & [Global].Data.GetAnneeScolaire(Now)
                Dim param As Hashtable = [Global].Data.GetHoteInfos(Me._Hote_Id)
                Dim Compte_Id As Integer
                ' The cafeteria account is chosen by host type: CompteCAFE for pupils, CompteCAFC
                ' for commensals and CompteCAFA for adults. Compte_Id stays 0 for any other type.
                Select Case Me._Hote_EleCom
                    Case [Global].TypeHote.Eleve
                        Compte_Id = [Global].Data.GetDefaultCompte(Me._Etab_Id, [Global].CompteAffecte.CompteCAFE, 4)
                    Case [Global].TypeHote.Commensal
                        Compte_Id = [Global].Data.GetDefaultCompte(Me._Etab_Id, [Global].CompteAffecte.CompteCAFC, 4)
                    Case [Global].TypeHote.Adulte
                        Compte_Id = [Global].Data.GetDefaultCompte(Me._Etab_Id, [Global].CompteAffecte.CompteCAFA, 4)
                End Select
                ' The balance from the journal is converted with AmountToDecimal before being
                ' passed as the Solde parameter.
                param.Add("Solde", VELRELIA.Conversion.Convert.AmountToDecimal([Global].Journal.GetSoldeCompte(Compte_Id, Me._Hote_Id)))
                frm.PrintEtat(id_edit, Me._Etab_Id, subTitle, param)
                frm.ShowDialog()
                frm.Dispose()
            Catch x As Exception
                MessageBox.Show(x.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
        Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Default)
    End Sub

#End Region

#End Region

#Region "Edition Cafet Annuel"
    Private Sub optTypeCafetAnnuel_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        SelectCafetAnnuel()
    End Sub
#End Region

#Region "Gestion de la configuration de la cafet"
    Private Sub ChargeTabPageConfiguration()
        ' Access rights for cafeteria configuration decide whether the tab, its buttons and both
        ' propagation links are available.
        [Global].Autorisation.AccesTab([Global].Droit.Hote_Configuration_Cafeteria, Me.tabCafet.Tabs("Configuration"))
        Me.BoutonsCafetConfiguration.AccesBoutons([Global].Droit.Hote_Configuration_Cafeteria)
        Me.lnkPropagerProfil.AccesBoutons([Global].Droit.Hote_Configuration_Cafeteria)
        Me.lnkPropagerPlageHoraire.AccesBoutons([Global].Droit.Hote_Configuration_Cafeteria)
        SelectProfilCafet()
        ' clsTarif must be given the host, labels, control name and application before its Select
        ' calls run. The combo is filled first, then the host's tariff is selected, then the grid
        ' is loaded for that tariff.
        Me.clsTarif.Hote_Id = Me._Hote_Id
        Me.clsTarif.rmLibelle = Me.rmLibelle
        Me.clsTarif.ctrlName = "TS_HoteCafet"
        Me.clsTarif.Appli_Id = [Global].Appli.Hote
        clsTarif.SelectComboTarif(Me.cboCafetTarif, False)
        clsTarif.SelectListeHoteTarif(Me.cboCafetTarif, Me.grdCafetTarif)
        clsTarif.SelectGridTarif(Me.grdCafetTarif, CInt(Me.cboCafetTarif.Value))

        ' clsDroitResto is configured before cboSemaine.Value is set below, since setting it
        ' raises ValueChanged, which loads the rights grid with these settings.
        Me.clsDroitResto.Hote_Id = Me._Hote_Id
        Me.clsDroitResto.rmLibelle = Me.rmLibelle
        Me.clsDroitResto.Hote_Regime = Me._Hote_Regime
        Me.clsDroitResto.ctrlName = "TS_HoteCafet"

        ' The week choice is shown only when more than one week is configured.
        Me.lblSemaine.Visible = ([Global].Variables.ConfigGeneral.Config_Nb_Semaine > 1)
        Me.cboSemaine.Visible = Me.lblSemaine.Visible

        Dim lst As New ArrayList
        Dim it As New [Global].Item
        ' The loop is inclusive of Config_Nb_Semaine, so it builds that many weeks plus one entry:
        ' with 2 weeks the list is "Toutes" (code 0), 1 and 2.
        For i As Integer = 0 To [Global].Variables.ConfigGeneral.Config_Nb_Semaine
            it = New [Global].Item
            it.Code = i
            it.Libelle = CType(IIf(i = 0, "Toutes", i), String)
            lst.Add(it)
        Next
        [Global].Controls.RempliCombo(lst, Me.cboSemaine)
        cboSemaine.Value = [Global].Variables.ConfigGeneral.Config_Semaine_Actuel
    End Sub


    Private Sub InsertEventFiche()
        Dim lastValue As String = ""
        Dim newValue As String = ""
        Dim dr As Infragistics.Win.UltraWinGrid.UltraGridRow
        For Each dr In Me.grdCafetDroitResto.Rows
            ' Builds the old and new selections as comma-separated labels in grid order. A row id
            ' missing from the htOldValue snapshot returns Nothing, which counts as not selected
            ' before.
            If Me.htOldValue("id" & dr.Cells("DroitResto_Id").Value) Then
                If lastValue <> "" Then lastValue &= ", "
                lastValue &= dr.Cells("DroitResto_Lib").Text
            End If
            If CBool(dr.Cells("Selection").Value) Then
                If newValue <> "" Then newValue &= ", "
                newValue &= dr.Cells("DroitResto_Lib").Text
            End If
        Next
        ' An event is written only when the label lists differ. For example, old "A, B" and new
        ' "A" logs a change from 'A, B' to 'A'; the same rights reselected in the same order log
        ' nothing.
        If lastValue <> newValue Then
            [Global].Evenement.SetEvenFiche(Me._Hote_Id, [Global].Acte.OF_ModDroitCafet, "Modification des droits Cafet de '" & lastValue & "' vers '" & newValue & "'")
        End If
    End Sub

    Private Sub MemoValueControl()
        ' Rebuilds the snapshot from scratch on each edit; keys are "id" followed by
        ' DroitResto_Id, so each id must appear only once in the grid or Hashtable.Add throws.
        Me.htOldValue.Clear()
        Dim dr As Infragistics.Win.UltraWinGrid.UltraGridRow
        For Each dr In Me.grdCafetDroitResto.Rows
            Me.htOldValue.Add("id" & dr.Cells("DroitResto_Id").Value, dr.Cells("Selection").Value)
        Next
    End Sub
#End Region

End Class
