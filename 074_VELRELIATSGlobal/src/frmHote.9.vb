' Event handlers and toolbar setup for the host form. Picking hosts for message propagation, the
' EspaceNum edit buttons, printing and the RTF template each go through their own click handler.
' Every per-module sub-control reports its edit mode through ValideControlHote. Config changes in
' Self and Cafeteria cascade to the Cafeteria and Photocopies tabs. IntBtn builds a private
' toolbar manager whose shared popup mirrors five main-menu entries and the drop-down buttons of
' pnlBoutons, and MyButtonClick uses each tool's Tag to route clicks back to their source.
Imports VELRELIA.Global
Imports VELRELIA.Affichage
Imports VELRELIA.Forms
Imports VELRELIA.ControlsLook
Imports VELRELIA.ControlsActif
Imports VELRELIA.Validation
Imports VELRELIA.Database
Imports VELRELIA.Config
Imports VELRELIA.Conversion
Imports VELRELIA.IO
Imports VELRELIA.EspaceNum

Partial Public Class frmHote
    Inherits VELRELIA.Forms.FormTS

    ''' <summary>
    ''' Set only around sender.Tag.PerformClick in MyButtonClick, so a click raised by that call
    ''' returns True at once instead of being forwarded again in a loop.
    ''' </summary>
    Private bFromCode As Boolean

    ''' <summary>
    ''' Needs at least one selected row in grdMessage; otherwise only an informative message is
    ''' shown.
    ''' </summary>
    Private Sub lnkPropagerMessage_Click(sender As Object, e As EventArgs) Handles lnkPropagerMessage.Click
        ' -- S'assurer qu'une ligne est sélectionnée
        If grdMessage.Selected.Rows.Count > 0 Then
            Dim frmChoixEtab As New VELRELIA.Forms.frmHoteSelect
            ' -- Afficher tous les hötes (sauf supprimés)
            frmChoixEtab.FiltreFicheBloque = False
            frmChoixEtab.FiltreFicheCache = False
            frmChoixEtab.FiltreFicheSupprime = False
            ' Valeur holds the chosen host ids separated by commas; a blank value means nothing
            ' was picked, and nothing happens.
            If frmChoixEtab.ShowDialog = Windows.Forms.DialogResult.OK AndAlso frmChoixEtab.Valeur.Trim <> "" Then
                Dim sMsg As String
                ' The host count is the number of comma-separated parts, so a Valeur of "12,15,40"
                ' replaces [NBHOTES] with 3.
                sMsg = rmMessage.GetString(Name + ".MsgBoxPropagerMessage").Replace("[NBHOTES]", frmChoixEtab.Valeur.Split(","c).Length.ToString)
                If MessageBox.Show(sMsg, Application.ProductName, MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                    ' The selection is stored in the shared field before StartTraitement so that
                    ' PropagerMessage can read it.
                    sHoteSelect = frmChoixEtab.Valeur
                    StartTraitement(AddressOf PropagerMessage, fMain.ProgressBar)
                Else
                    ' -- ne rien faire
                End If
            End If
            ' The picker is disposed whether the user confirmed, declined or cancelled.
            frmChoixEtab.Dispose()
            frmChoixEtab = Nothing
        Else
            MessageBox.Show(rmMessage.GetString(Name + ".MsgBoxSelectMessage"), Application.ProductName, MessageBoxButtons.OK)
        End If
    End Sub

    ''' <summary>
    ''' The rectangle passed by the event is captured as the screen area for frmPropager, and the
    ''' sender's checked state is what gets propagated for Etab_Id.
    ''' </summary>
    Private Sub chkEspaceNum_PropagerClick(ByVal sender As Object, ByVal rec As System.Drawing.Rectangle) Handles chkEspaceNum.PropagerClick
        Dim frmProp As New frmPropager
        Dim bValue As Boolean = CType(sender, TS_CheckPropager).Checked
        frmProp.CaptureScreen(rec)
        frmProp.PropagerProfilEspaceNum(Etab_Id, bValue)
    End Sub

    Private Sub lnkConfigGlobal_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkConfigGlobal.LinkClicked
        Dim frmConfig As New VELRELIA.TSAnnexe.frmConfigGlobal
        frmConfig.AfficheMessagerie()
    End Sub

    ''' <summary>
    ''' Cancel leaves edit mode, clears validation errors and reloads the EspaceNum list, which
    ''' discards unsaved entries.
    ''' </summary>
    Private Sub BoutonsEspaceNum_AnnulerClick() Handles BoutonsEspaceNum.AnnulerClick
        ValideControlHote(False)
        ' On efface le message d'erreur
        ErrorProvider.Clear()
        SelectListeEspaceNum()
    End Sub

    Private Sub BoutonsEspaceNum_ModifierClick() Handles BoutonsEspaceNum.ModifierClick
        ValideControlHote(True)
    End Sub

    ''' <summary>
    ''' The data is saved only when IsSaisieValideEspaceNum passes, but edit mode is left in both
    ''' cases.
    ''' </summary>
    Private Sub BoutonsEspaceNum_ValiderClick() Handles BoutonsEspaceNum.ValiderClick
        If IsSaisieValideEspaceNum() Then
            UpdateEspaceNum()
        End If
        ValideControlHote(False)
    End Sub

    Private Sub cmdImprimerLoginPwdEspaceNum_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdImprimerLoginPwdEspaceNum.Click
        ' Printing runs only when EspaceNum is enabled for the host, and it runs without a
        ' progress bar.
        If chkEspaceNum.Checked Then
            StartTraitement(AddressOf ImprimerLoginPwdEspaceNum, Nothing)
        Else
            MessageBox.Show(rmMessage.GetString(Name + ".MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub cmdRTFEspaceNum_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRTFEspaceNum.Click
        ' Errors from reading the config or opening the editor are shown to the user in an error
        ' box.
        Try
            ' Falls back to C:\VELRELIA when sCheminLocal is not configured.
            Dim Path As String = ConfigTS.Value("sCheminLocal", "C:\VELRELIA") & "\Bin\EditeurRTF.exe"
            ' The template of the login letter that EspaceNum prints (ETATS.Paiement_Internet),
            ' EditionDir\<number>.rtf.
            VELRELIA.IO.File.OpenRTF(Path, EditionDir & "\" & CInt(Variables.ETATS.Paiement_Internet) & ".rtf")
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Every ModeSaisieChanged handler below forwards the sub-control's edit state to
    ''' ValideControlHote in the same way.
    ''' </summary>
    Private Sub ctrlHoteSelf_ModeSaisieChanged(ByVal Saisie As Boolean) Handles ctrlHoteSelf.ModeSaisieChanged
        ValideControlHote(Saisie)
    End Sub

    Private Sub ctrlHoteSelf_ConfigSelfChanged() Handles ctrlHoteSelf.ConfigSelfChanged
        ' The Restaurant check comes before Photocopieuse through ElseIf, so when Restaurant is
        ' active only the Cafeteria tab is checked. That tab is then selected with its profile
        ' shown if the host has no tariff.
        AffichSoldeSelf()
        If ListAppli(Appli.Restaurant).IsActivate Then
            ChargeTabPageCafet()
            If Not ctrlHoteCafet.HasTarif(_Hote_Id) Then
                tabHote.Tabs.Item("Cafeteria").Selected = True
                ctrlHoteCafet.AfficheProfil(True)
            End If
        ElseIf ListAppli(Appli.Photocopieuse).IsActivate Then
            ChargeTabPagePhotocop()
            If ctrlHotePhotocop.IsTarifRequis(_Hote_Id) Then
                tabHote.Tabs.Item("Photocopies").Selected = True
                ctrlHotePhotocop.AfficheProfil(True)
            End If
        End If
    End Sub

    Private Sub ctrlHoteSelf_ConfigAideChanged() Handles ctrlHoteSelf.ConfigAideChanged
        AffichSoldeSelf()
    End Sub

    Private Sub ctrlHoteReserv_ModeSaisieChanged(ByVal Saisie As Boolean) Handles ctrlHoteReserv.ModeSaisieChanged
        ValideControlHote(Saisie)
    End Sub

    Private Sub ctrlHoteCafet_ModeSaisieChanged(ByVal Saisie As Boolean) Handles ctrlHoteCafet.ModeSaisieChanged
        ValideControlHote(Saisie)
    End Sub

    ''' <summary>
    ''' A Cafeteria config change continues the chain to Photocopies, selecting that tab when a
    ''' tariff is required for the host.
    ''' </summary>
    Private Sub ctrlHoteCafet_ConfigCafetChanged() Handles ctrlHoteCafet.ConfigCafetChanged
        If ListAppli(Appli.Photocopieuse).IsActivate Then
            ChargeTabPagePhotocop()
            If ctrlHotePhotocop.IsTarifRequis(_Hote_Id) Then
                tabHote.Tabs.Item("Photocopies").Selected = True
                ctrlHotePhotocop.AfficheProfil(True)
            End If
        End If
    End Sub

    Private Sub ctrlHoteRetard_ModeSaisieChanged(ByVal Saisie As Boolean) Handles ctrlHoteRetard.ModeSaisieChanged
        ValideControlHote(Saisie)
    End Sub

    Private Sub ctrlHoteAcces_ModeSaisieChanged(ByVal Saisie As Boolean) Handles ctrlHoteAcces.ModeSaisieChanged
        ValideControlHote(Saisie)
    End Sub

    Private Sub ctrlHotePhotocop_ModeSaisieChanged(ByVal Saisie As Boolean) Handles ctrlHotePhotocop.ModeSaisieChanged
        ValideControlHote(Saisie)
    End Sub

    Private Sub ctrlHoteBail_ModeSaisieChanged(ByVal Saisie As Boolean) Handles ctrlHoteBail.ModeSaisieChanged
        ValideControlHote(Saisie)
    End Sub

    Private Sub ctrlHoteArticleAVendre_ModeSaisieChanged(ByVal Saisie As Boolean) Handles ctrlHoteArticleAVendre.ModeSaisieChanged
        ValideControlHote(Saisie)
    End Sub

    Private Sub ctrlHoteSondage_ModeSaisieChanged(ByVal Saisie As Boolean) Handles ctrlHoteSondage.ModeSaisieChanged
        ValideControlHote(Saisie)
    End Sub

#Region "Toolbar Status"

    ''' <summary>
    ''' Registers a popup named "popup" in a new toolbar manager and fills it with copies of five
    ''' main-menu tools, then adds one tool for each drop-down button of pnlBoutons.
    ''' </summary>
    Private Sub IntBtn()
        Dim btnTool As Infragistics.Win.UltraWinToolbars.ButtonTool
        Dim ArrBar As New ArrayList
        Dim myToolbars As New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
        Dim myToolbarsTS As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
        Dim mypopup As New Infragistics.Win.UltraWinToolbars.PopupMenuTool("popup")
        myToolbars.Tools.Add(mypopup)
        Dim sKey As String = ""
        ' The main menu supplies the images and resolved captions of the copied tools.
        myToolbarsTS = fMain.MenuTS

        ArrBar.Add("mnuFichierStat")
        ArrBar.Add("mnuComptaTransfert")
        ArrBar.Add("mnuComptaRembours")
        ArrBar.Add("mnuComptaPrelevement")
        ArrBar.Add("mnuEditIndividuel")

        Try
            For Each sKey In ArrBar
                btnTool = New Infragistics.Win.UltraWinToolbars.ButtonTool(sKey)
                btnTool.SharedProps.AppearancesSmall.Appearance.Image = myToolbarsTS.Tools(sKey).SharedProps.AppearancesSmall.Appearance.Image
                btnTool.SharedProps.Caption = myToolbarsTS.Tools(sKey).CaptionResolved
                myToolbars.Tools.Add(btnTool)
                ' The Tag keeps the original menu tool so that MyButtonClick can forward the click
                ' to fMain.MenuTS_ToolClick.
                myToolbars.Tools(sKey).Tag = myToolbarsTS.Tools(sKey)
                mypopup.Tools.AddTool(sKey)
            Next
        Catch ex As System.Exception
            ' Showing sKey identifies the failing menu key; the loop stops at the first failure,
            ' so later keys are not added.
            MessageBox.Show(ex.Message + " sKey=" + sKey, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Try
            For Each myControl As Windows.Forms.Control In pnlBoutons.Controls
                btnTool = New Infragistics.Win.UltraWinToolbars.ButtonTool(myControl.Name)
                If TypeOf myControl Is Infragistics.Win.Misc.UltraDropDownButton Then
                    btnTool.SharedProps.AppearancesSmall.Appearance.Image = DirectCast(myControl, Infragistics.Win.Misc.UltraDropDownButton).Appearance.Image
                    ' Every drop-down button shares this single popup.
                    DirectCast(myControl, Infragistics.Win.Misc.UltraDropDownButton).PopupItem = myToolbars.Tools("popup")
                    btnTool.SharedProps.Caption = myControl.Text
                    myToolbars.Tools.Add(btnTool)
                    myToolbars.Tools(myControl.Name).Tag = myControl
                    mypopup.Tools.AddTool(myControl.Name)
                    ' A control tagged with itself is what MyButtonClick recognises through
                    ' "sender.Tag Is sender", and it returns True without forwarding.
                    myControl.Tag = myControl
                End If
            Next

            ' Second pass: ConfigTS keyed by the button's name holds a tool key, and a non-empty
            ' value is replayed through toolBar_ToolClick. Before each call the popup's Tag is set
            ' to the button.
            For Each myControl As Windows.Forms.Control In pnlBoutons.Controls
                If TypeOf myControl Is Infragistics.Win.Misc.UltraDropDownButton Then
                    ' An empty default means buttons with no stored key are skipped.
                    sKey = ConfigTS.Value(myControl.Name, "")
                    If sKey <> "" Then
                        myToolbars.Tools("popup").Tag = myControl
                        toolBar_ToolClick(myToolbars, New Infragistics.Win.UltraWinToolbars.ToolClickEventArgs(myToolbars.Tools(sKey), Nothing))
                    End If
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        AddHandler myToolbars.ToolClick, AddressOf toolBar_ToolClick
        AddHandler myToolbars.BeforeToolDropdown, AddressOf toolBar_BeforeToolDropDown

        ' Both images read the same setting with a default of True, so exactly one of the two is
        ' visible.
        imgVerrouillerBouton.Visible = Not ConfigTS.Value("bVerrouillerBoutonHote", True)
        imgDeverrouillerBouton.Visible = ConfigTS.Value("bVerrouillerBoutonHote", True)
    End Sub

    ''' <summary>
    ''' Returns True during a code-raised click or for a self-tagged control. Otherwise, when the
    ''' form's Tag is False, the click is forwarded to the tagged menu tool or to the tagged
    ''' control, and the function returns False.
    ''' </summary>
    Private Function MyButtonClick(ByVal sender As Object) As Boolean
        If bFromCode Then Return True

        If Not Me.Tag AndAlso Not sender.Tag Is Nothing Then
            If TypeOf sender.Tag Is Infragistics.Win.UltraWinToolbars.ButtonTool Then
                fMain.MenuTS_ToolClick(sender.Tag, New Infragistics.Win.UltraWinToolbars.ToolClickEventArgs(sender.tag, Nothing))
            ElseIf sender.Tag Is sender Then
                Return True
            Else
                ' The flag is raised only for the duration of PerformClick; the nested call
                ' returns True at its first line.
                bFromCode = True
                sender.Tag.PerformClick()
                bFromCode = False
            End If
        End If

        Return False
    End Function

    ''' <summary>
    ''' Adds or removes the filter, sort, tab and date handlers as a pair. Calls should alternate,
    ''' because adding twice makes each event run the handler twice.
    ''' </summary>
    Private Sub InitHandler(ByVal Add As Boolean)
        If Add Then
            AddHandler cboTri.TriChanged, AddressOf cboTri_TriChanged
            AddHandler filterHote.SelectChanged, AddressOf filterHote_SelectChanged
            AddHandler tabHote.SelectedTabChanged, AddressOf tabHote_SelectedTabChanged
            AddHandler tabGeneral.SelectedTabChanged, AddressOf tabGeneral_SelectedTabChanged
            AddHandler tabConfiguration.SelectedTabChanged, AddressOf tabConfiguration_SelectedTabChanged
            AddHandler dtMajorationHisto.ValueChanged, AddressOf dtMajorationHisto_ValueChanged
        Else
            RemoveHandler cboTri.TriChanged, AddressOf cboTri_TriChanged
            RemoveHandler filterHote.SelectChanged, AddressOf filterHote_SelectChanged
            RemoveHandler tabHote.SelectedTabChanged, AddressOf tabHote_SelectedTabChanged
            RemoveHandler tabGeneral.SelectedTabChanged, AddressOf tabGeneral_SelectedTabChanged
            RemoveHandler tabConfiguration.SelectedTabChanged, AddressOf tabConfiguration_SelectedTabChanged
            RemoveHandler dtMajorationHisto.ValueChanged, AddressOf dtMajorationHisto_ValueChanged
        End If
    End Sub

    ''' <summary>
    ''' Parameterless shortcut to the overload, called with 0 and False.
    ''' </summary>
    Private Sub SelectListeHote()
        SelectListeHote(0, False)
    End Sub

#End Region

End Class
