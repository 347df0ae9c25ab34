' Keeps duplicated controls on different tabs in step, loads and saves the form's configuration
' file, and fills the serial-port pick lists. ChargeTabPage reads every tab from
' Variables.ConfigEVROTEC and writes a baseline snapshot to the config name plus "1.tmp". Only
' after that does it wire the COM-port combo handlers, so loading does not trigger any mirroring.
' Saving runs through SauveEVROTEC, where each tab writes into ConfigEVROTECSave via SaveValue,
' and CreateTemporyFile reuses that path by pointing Variables.ConfigEVROTEC at a scratch file for
' a moment. SaveModif writes a second snapshot ("2.tmp") and compares it with the baseline before
' it offers to save.
Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinMaskedEdit
Imports Infragistics.Win.UltraWinEditors

Imports VELRELIA.Affichage.Affichage
Imports VELRELIA.Global
Imports VELRELIA.Config
Imports VELRELIA.Database
Imports VELRELIA.Environnement.Environnement
Imports VELRELIA.Validation.Validate
Imports VELRELIA
Imports System.IO.Ports

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private Sub cboPortComKioskBis_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' These COM-port handlers carry no Handles clause. ChargeTabPage attaches them with
        ' AddHandler after all tabs are loaded, so filling the combos from the file does not copy
        ' values between them.
        ChangeValueCombo(cboPortComKioskBis, cboPortComKiosk, AddressOf cboPortComKiosk_ValueChanged)
    End Sub

    Private Sub cboPortComCafetBis_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ChangeValueCombo(cboPortComCafetBis, cboPortComCafet, AddressOf cboPortComCafet_ValueChanged)
    End Sub

    Private Sub cboPortComCafet_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ChangeValueCombo(cboPortComCafet, cboPortComCafetBis, AddressOf cboPortComCafetBis_ValueChanged)
    End Sub

    Private Sub cboPortComSelf_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The three self-service port combos form a group: a change to this one is pushed to both
        ' partners, and ChangeValueCombo keeps each partner's own handler from firing back.
        ChangeValueCombo(cboPortComSelf, cboPortComSelf2, AddressOf cboPortComSelf2_ValueChanged)
        ChangeValueCombo(cboPortComSelf, cboPortComSelfBis, AddressOf cboPortComSelfBis_ValueChanged)
    End Sub

    Private Sub cboPortComSelf2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ChangeValueCombo(cboPortComSelf2, cboPortComSelf, AddressOf cboPortComSelf_ValueChanged)
        ' The second call copies from cboPortComSelf, which the first call has just set to this
        ' combo's value, so all three combos end up equal.
        ChangeValueCombo(cboPortComSelf, cboPortComSelfBis, AddressOf cboPortComSelfBis_ValueChanged)
    End Sub

    Private Sub cboPortComSelfBis_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ChangeValueCombo(cboPortComSelfBis, cboPortComSelf2, AddressOf cboPortComSelf2_ValueChanged)
        ChangeValueCombo(cboPortComSelfBis, cboPortComSelf, AddressOf cboPortComSelf_ValueChanged)
    End Sub

    Private Sub numPic_FiltragePassage_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numPic_FiltragePassage.ValueChanged
        numPic2_FiltragePassage.Value = numPic_FiltragePassage.Value
    End Sub

    Private Sub numPic2_FiltragePassage_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numPic2_FiltragePassage.ValueChanged
        numPic_FiltragePassage.Value = numPic2_FiltragePassage.Value
    End Sub

    Private Sub chkSelf_AfficheMotifOpp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSelf_AfficheMotifOpp.CheckedChanged
        ' iNbHandles is shared by all paired check boxes and combos. Setting the partner raises
        ' the partner's handler, which sees a non-zero count and does nothing, so the change does
        ' not bounce back. The count is reset on every exit, including from the nested call.
        If iNbHandles = 0 Then
            iNbHandles += 1
            chkSelf2_AfficheMotifOpp.Checked = chkSelf_AfficheMotifOpp.Checked
        End If
        iNbHandles = 0
    End Sub

    Private Sub chkSelf2_AfficheMotifOpp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSelf2_AfficheMotifOpp.CheckedChanged
        If iNbHandles = 0 Then
            iNbHandles += 1
            chkSelf_AfficheMotifOpp.Checked = chkSelf2_AfficheMotifOpp.Checked
        End If
        iNbHandles = 0
    End Sub

    Private Sub chkSelf_CachePrenomCom_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSelf_CachePrenomCom.CheckedChanged
        If iNbHandles = 0 Then
            iNbHandles += 1
            chkSelf2_CachePrenomCom.Checked = chkSelf_CachePrenomCom.Checked
        End If
        iNbHandles = 0
    End Sub

    Private Sub chkSelf2_CachePrenomCom_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSelf2_CachePrenomCom.CheckedChanged
        If iNbHandles = 0 Then
            iNbHandles += 1
            chkSelf_CachePrenomCom.Checked = chkSelf2_CachePrenomCom.Checked
        End If
        iNbHandles = 0
    End Sub

    Private Sub chkSelf_VerrouClavierDemarrage_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSelf_VerrouClavierDemarrage.CheckedChanged
        If iNbHandles = 0 Then
            iNbHandles += 1
            chkSelf2_VerrouClavierDemarrage.Checked = chkSelf_VerrouClavierDemarrage.Checked
        End If
        iNbHandles = 0
    End Sub

    Private Sub chkSelf2_VerrouClavierDemarrage_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSelf2_VerrouClavierDemarrage.CheckedChanged
        If iNbHandles = 0 Then
            iNbHandles += 1
            chkSelf_VerrouClavierDemarrage.Checked = chkSelf2_VerrouClavierDemarrage.Checked
        End If
        iNbHandles = 0
    End Sub

    Private Sub cboSelf_AfficheSolde_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSelf_AfficheSolde.ValueChanged
        If iNbHandles = 0 Then
            iNbHandles += 1
            cboSelf2_AfficheSolde.Value = cboSelf_AfficheSolde.Value
        End If
        iNbHandles = 0
    End Sub

    Private Sub cboSelf2_AfficheSolde_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSelf2_AfficheSolde.ValueChanged
        If iNbHandles = 0 Then
            iNbHandles += 1
            cboSelf_AfficheSolde.Value = cboSelf2_AfficheSolde.Value
        End If
        iNbHandles = 0
    End Sub

    Private Sub txtSelf_PwdClavier_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSelf_PwdClavier.ValueChanged
        txtSelf2_PwdClavier.Value = txtSelf_PwdClavier.Value
    End Sub

    Private Sub txtSelf2_PwdClavier_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSelf2_PwdClavier.ValueChanged
        txtSelf_PwdClavier.Value = txtSelf2_PwdClavier.Value
    End Sub

    Private Sub numSelf_VerrouClavierAuto_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numSelf_VerrouClavierAuto.ValueChanged
        numSelf2_VerrouClavierAuto.Value = numSelf_VerrouClavierAuto.Value
    End Sub

    Private Sub numSelf2_VerrouClavierAuto_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numSelf2_VerrouClavierAuto.ValueChanged
        numSelf_VerrouClavierAuto.Value = numSelf2_VerrouClavierAuto.Value
    End Sub

    Private Function GetNbFichiersEVROTEC() As Integer
        Dim iNbFichiers As Integer = 0
        Dim sFichier As String = Variables.ConfigDir & "\EVROTEC.CFG"

        Try
            ' Records whether the default EVROTEC.CFG exists. If the check throws, bFileEVROTECExist keeps
            ' its previous value.
            bFileEVROTECExist = System.IO.File.Exists(sFichier)
        Catch
        End Try

        ' GetFiles only pre-filters by the wildcard. The regular expressions below decide which
        ' files are counted.
        For Each sFichier In System.IO.Directory.GetFiles(Variables.ConfigDir, "EVROTEC*.cfg", System.IO.SearchOption.TopDirectoryOnly)
            ' Unanchored match on the upper-cased full path. The first pattern accepts EVROTEC.CFG and
            ' a single digit 1-9 (EVROTEC3.CFG). The second accepts two or more digits not starting
            ' with 0 (EVROTEC12.CFG). EVROTEC0.cfg and EVROTEC05.cfg are not counted.
            If System.Text.RegularExpressions.Regex.IsMatch(sFichier.ToUpper(), "EVROTEC([1-9]*).CFG") OrElse _
                    System.Text.RegularExpressions.Regex.IsMatch(sFichier.ToUpper(), "EVROTEC([1-9][0-9]+).CFG") Then
                iNbFichiers += 1
            End If
        Next sFichier

        ' For example, EVROTEC.CFG plus EVROTEC2.CFG gives 2, so more than one configuration is
        ' flagged.
        _MultiEVROTEC = iNbFichiers > 1

        Return iNbFichiers
    End Function

    Private Function ChargerConfigEVROTEC(Optional ByVal bAllFileVisible As Boolean = False) As Boolean
        ' The chooser dialog opens on the currently loaded name. SauveEVROTEC builds the same
        ' dialog with True as the first argument.
        Dim f As New frmChoixEVROTEC(False, sFichierEVROTEC)

        f.AllFileVisible = bAllFileVisible
        ' On Cancel or any result other than OK, the loaded configuration and the title stay
        ' unchanged.
        If f.ShowDialog() <> Windows.Forms.DialogResult.OK Then Return False
        sFichierEVROTEC = f.FichierEVROTEC
        ' The chosen name has no extension here. The title adds ".cfg" when it shows it.
        InitGlobalConfigEVROTEC(sFichierEVROTEC)
        TitleForm()
        Return True
    End Function

    Private Function SauveEVROTEC(Optional ByVal bChoixConfig As Boolean = False) As Boolean
        Windows.Forms.Cursor.Current = Curseur(Curseurs.Sablier)

        ' With bChoixConfig False (as CreateTemporyFile and SaveModif call it), the save goes
        ' straight into whatever Variables.ConfigEVROTEC currently points at.
        If bChoixConfig Then
            Dim f As New frmChoixEVROTEC(True, sFichierEVROTEC)

            ' A cancelled choice returns False before anything is cleared or written.
            If f.ShowDialog() <> Windows.Forms.DialogResult.OK Then Return False

            ' Names are compared case-insensitively, so picking the same file with different
            ' casing saves in place instead of creating a new file.
            If f.FichierEVROTEC.ToLower().CompareTo(sFichierEVROTEC.ToLower()) <> 0 Then
                ' The new file is created in the configuration directory as the chosen name plus
                ' ".cfg".
                ConfigEVROTECSave = New XMLConfig(Variables.ConfigDir & "\" & f.FichierEVROTEC & ".cfg")

                Variables.ConfigEVROTEC = ConfigEVROTECSave
                CreateTemporyFile(Variables.ConfigEVROTEC.NameFile & "1.tmp")
                ' CreateTemporyFile calls SauveEVROTEC again and reassigns ConfigEVROTECSave during that
                ' call, so it is set back to the new file here.
                ConfigEVROTECSave = Variables.ConfigEVROTEC

                ' A second file now exists, so multi-file mode is turned on and the load button is
                ' shown without recounting files.
                _MultiEVROTEC = True
                cmdLoadConfigEVROTEC.Visible = True
            Else
                ConfigEVROTECSave = Variables.ConfigEVROTEC
            End If

            sFichierEVROTEC = System.IO.Path.GetFileNameWithoutExtension(ConfigEVROTECSave.NameFile)
        Else
            ConfigEVROTECSave = Variables.ConfigEVROTEC
        End If

        ' The target is emptied first, so the saved file contains only the keys the tab savers
        ' below write. Keys that exist only in the old file are dropped.
        ConfigEVROTECSave.Clear()

        SauveTabPageGeneral()
        SauveTabPagePic()
        SauveTabPageSelf()
        SauveTabPageSelfAvance()
        SauveTabPageCafeteria()
        SauveTabPageReservation()
        SauveTabPageRetard()
        SauveTabPageAcces()
        SauveTabPagePhotocopie()
        SauveTabPageConsultation()
        SauveTabPageKiosk()
        SauveTabPageComplement()

        ConfigEVROTECSave.Save()

        ' The configuration is also pushed to the database only for the network path, or for the
        ' local path when the "locally" option is set.
        If optGen_CheminReseau.Checked OrElse (optGen_CheminLocal.Checked AndAlso optGen_CheminLocalement.Checked) Then
            ' Snapshots end in ".tmp", so only real ".cfg" saves reach the database.
            If System.IO.Path.GetExtension(ConfigEVROTECSave.NameFile).ToLower() = ".cfg" Then
                ' Database failures are swallowed: the file on disk is already saved, and the
                ' method still returns True.
                Try
                    If PreparerConnexionBDD() Then
                        SaveCfg(ConfigEVROTECSave.NameFile)
                    End If
                Catch ex As Exception

                End Try
            End If
        End If

        Windows.Forms.Cursor.Current = Curseur(Curseurs.Defaut)

        Return True
    End Function

    Private Sub ChargementInvoke()
        ' BeginInvoke queues ChargementDelegate on the form's UI thread and returns at once,
        ' without waiting for loading to finish.
        Me.BeginInvoke(ChargementDelegate)
    End Sub

    Private Sub ChargeTabPage()
        ' The repaint is skipped only on the first load when bKSKModeAPLON is set.
        If _FormLoad OrElse Not Variables.ConfigEVROTEC.Value("bKSKModeAPLON", False) Then
            Me.Refresh()
        End If
        Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' _FormLoad is set True only at the end of this method. So on the first run the tabs stay
        ' enabled and the progress bar hidden, and both are used only on later reloads.
        If _FormLoad Then
            tabEVROTEC.Enabled = False
            ProgressBar.Visible = True
        End If
        ChargeTabPageGeneral()
        ProgressBar.Value = 10
        ChargeTabPagePic()
        ProgressBar.Value = 20
        ChargeTabPageSelf()
        ProgressBar.Value = 25
        ChargeTabPageSelfAvance()
        ProgressBar.Value = 30
        ChargeTabPageCafeteria()
        ProgressBar.Value = 35
        ChargeTabPageReservation()
        ProgressBar.Value = 40
        ChargeTabPageRetard()
        ProgressBar.Value = 45
        ChargeTabPageAcces()
        ProgressBar.Value = 50
        ChargeTabPagePhotocopie()
        ProgressBar.Value = 60
        ChargeTabPageConsultation()
        ProgressBar.Value = 70
        ChargeTabPageKiosk()
        ProgressBar.Value = 80
        ChargeTabPageComplement()
        ProgressBar.Value = 90

        ' ChargementDone is signalled after every tab is filled but before the baseline snapshot
        ' is written.
        ChargementDone.Set()
        ' This is the "1.tmp" baseline that SaveModif compares against. It has to be written after
        ' all tabs are loaded so it reflects the unmodified form.
        CreateTemporyFile(Variables.ConfigEVROTEC.NameFile & "1.tmp")
        ProgressBar.Value = 100
        If _FormLoad Then
            tabEVROTEC.Enabled = True
            ProgressBar.Visible = False
        End If
        Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        _FormLoad = True

        ' If this method runs more than once, AddHandler is called again each time.
        AddHandler cboPortComSelf.ValueChanged, AddressOf cboPortComSelf_ValueChanged
        AddHandler cboPortComCafet.ValueChanged, AddressOf cboPortComCafet_ValueChanged
        AddHandler cboPortComKiosk.ValueChanged, AddressOf cboPortComKiosk_ValueChanged
        AddHandler cboPortComSelfBis.ValueChanged, AddressOf cboPortComSelfBis_ValueChanged
        AddHandler cboPortComCafetBis.ValueChanged, AddressOf cboPortComCafetBis_ValueChanged
        AddHandler cboPortComKioskBis.ValueChanged, AddressOf cboPortComKioskBis_ValueChanged
    End Sub

    Private Sub ChangeValueCombo(ByVal ctrlSource As UltraWinEditors.UltraComboEditor, ByVal ctrlDestination As UltraWinEditors.UltraComboEditor, ByVal methodeDelegate As EventHandler)
        ' Detaching the destination's handler during the assignment stops it from copying the
        ' value back to the source, or on to further partners.
        RemoveHandler ctrlDestination.ValueChanged, methodeDelegate
        ctrlDestination.Value = ctrlSource.Value
        AddHandler ctrlDestination.ValueChanged, methodeDelegate
    End Sub

    ''' <summary>
    ''' Clears check boxes recursively, descending only into GroupBox, UltraGroupBox and Panel
    ''' containers. Check boxes inside any other container type keep their state.
    ''' </summary>
    Private Sub DecocherTout(ByVal controls As System.Windows.Forms.Control.ControlCollection)
        For Each ctrl As Control In controls
            If TypeOf ctrl Is UltraWinEditors.UltraCheckEditor Then
                DirectCast(ctrl, UltraWinEditors.UltraCheckEditor).Checked = False
            ElseIf TypeOf ctrl Is CheckBox Then
                DirectCast(ctrl, CheckBox).Checked = False
            ElseIf TypeOf ctrl Is GroupBox OrElse TypeOf ctrl Is UltraGroupBox OrElse TypeOf ctrl Is Panel Then
                DecocherTout(ctrl.Controls)
            End If
        Next ctrl
    End Sub

    Private Sub InitPortCOMName()
        InitPortCOMName(Nothing)
    End Sub

    ''' <summary>
    ''' With Nothing, it rebuilds every port combo from scratch. With a single combo, it refreshes
    ''' only that combo's COM items and keeps its selection.
    ''' </summary>
    Private Sub InitPortCOMName(ByVal ctrl As UltraWinEditors.UltraComboEditor)
        Dim iPort As Integer
        Dim iValue As Integer
        Dim value As String
        Dim listCombo As List(Of UltraWinEditors.UltraComboEditor)
        Dim PortName As String() = System.IO.Ports.SerialPort.GetPortNames()

        listCombo = New List(Of UltraWinEditors.UltraComboEditor)

        If ctrl Is Nothing Then
            cboPortComDetect.Items.Clear()
            cboPortComSelf.Items.Clear()
            cboPortComSelfBis.Items.Clear()
            cboPortComSelf2.Items.Clear()
            cboSelf_PortComImprimante.Clear()
            cboPortComCentrale.Items.Clear()
            cboPortComCafet.Items.Clear()
            cboPortComCafetBis.Items.Clear()
            cboCFT_PortComImprimante.Clear()
            cboCFT_PortComAfficheur.Clear()
            cboPortComKiosk.Items.Clear()
            cboPortComKioskBis.Items.Clear()
            cboKSK_PortComImprimante.Clear()
            cboKSK_PortComCB.Items.Clear()

            ' Pseudo-entries are added before the real ports: 0 stands for "Lecteur" on the
            ' printer combos, and -1 for "Afficheur" on the cafeteria printer combo.
            cboCFT_PortComImprimante.Items.Add(New ValueListItem(-1, "Afficheur"))
            cboCFT_PortComImprimante.Items.Add(New ValueListItem(0, "Lecteur"))
            cboSelf_PortComImprimante.Items.Add(New ValueListItem(0, "Lecteur"))
            cboKSK_PortComImprimante.Items.Add(New ValueListItem(0, "Lecteur"))
        Else
            Dim bFind As Boolean = False

            ' The selection is saved before items are removed, so it can be restored at the end.
            iValue = CInt(ctrl.Value)
            ' The loop runs backwards so RemoveAt does not shift the items still to be visited.
            ' Only COM items whose name is a currently present port are removed and then re-added.
            ' Entries for absent ports and the pseudo-entries stay. For example, items COM1 and
            ' COM3 with ports COM3 and COM4 become COM1, COM3, COM4.
            For i As Integer = ctrl.Items.Count - 1 To 0 Step -1
                Dim item As ValueListItem = ctrl.Items(i)

                If item.DisplayText.StartsWith("COM") AndAlso Array.IndexOf(PortName, item.DisplayText) <> -1 Then
                    ctrl.Items.RemoveAt(i)
                End If
            Next i
        End If
        For Each name As String In PortName
            Try
                ' Replace is case-sensitive but the prefix test is not. So "COM12" gives port 12,
                ' while "com3" leaves "com3", fails TryParse and is skipped.
                value = name.Replace("COM", "")
                If name.ToUpper().StartsWith("COM") AndAlso Integer.TryParse(value, 0) Then
                    iPort = CInt(value)
                Else
                    Continue For
                End If
            Catch ex As Exception
                Continue For
            End Try

            If ctrl Is Nothing Then
                cboPortComDetect.Items.Add(New ValueListItem(iPort, name))
                cboPortComSelf.Items.Add(New ValueListItem(iPort, name))
                cboPortComSelfBis.Items.Add(New ValueListItem(iPort, name))
                cboPortComSelf2.Items.Add(New ValueListItem(iPort, name))
                cboSelf_PortComImprimante.Items.Add(New ValueListItem(iPort, name))
                cboPortComCentrale.Items.Add(New ValueListItem(iPort, name))
                cboPortComCafet.Items.Add(New ValueListItem(iPort, name))
                cboPortComCafetBis.Items.Add(New ValueListItem(iPort, name))
                cboCFT_PortComImprimante.Items.Add(New ValueListItem(iPort, name))
                cboCFT_PortComAfficheur.Items.Add(New ValueListItem(iPort, name))
                cboPortComKiosk.Items.Add(New ValueListItem(iPort, name))
                cboPortComKioskBis.Items.Add(New ValueListItem(iPort, name))
                cboKSK_PortComImprimante.Items.Add(New ValueListItem(iPort, name))
                cboKSK_PortComCB.Items.Add(New ValueListItem(iPort, name))
            Else
                ctrl.Items.Add(New ValueListItem(iPort, name))
            End If
        Next name
        If Not ctrl Is Nothing Then
            ' The saved value is reapplied after the items are rebuilt.
            ctrl.Value = iValue
        End If
    End Sub

    ''' <summary>
    ''' Selects value in the combo, adding an item for it if none exists. A configured port that is
    ''' not currently present still shows, for example 7 becomes "COM7". The values -1 and 0 get
    ''' their pseudo-entry labels.
    ''' </summary>
    Private Sub InitPortCOMValue(ByVal ctrl As UltraWinEditors.UltraComboEditor, ByVal value As Integer)
        Dim item As ValueListItem

        For Each item In ctrl.Items
            If item.DataValue = value Then
                ctrl.Value = value
                Return
            End If
        Next item

        Select Case value
            Case -1
                ctrl.Items.Add(New ValueListItem(value, "Afficheur"))
            Case 0
                ctrl.Items.Add(New ValueListItem(value, "Lecteur"))
            Case Else
                ctrl.Items.Add(New ValueListItem(value, "COM" & value.ToString))
        End Select

        ctrl.Value = value
    End Sub

    ''' <summary>
    ''' Writes to ConfigEVROTECSave, so values go to whichever file SauveEVROTEC or CreateTemporyFile
    ''' selected.
    ''' </summary>
    Private Sub SaveValue(ByVal Key As String, ByVal value As Object)
        ConfigEVROTECSave.SetValue(Key, value, True, False)
    End Sub

    Private Function SaveModif() As Boolean
        Dim bReponse As Boolean = False
        Dim Temp As String

        ' The current form state is written to a second snapshot next to the "1.tmp" baseline that
        ' ChargeTabPage wrote, and the two files are compared.
        Temp = Variables.ConfigEVROTEC.NameFile & "2.tmp"
        CreateTemporyFile(Temp)
        sFichierEVROTEC = System.IO.Path.GetFileNameWithoutExtension(Variables.ConfigEVROTEC.NameFile)
        bReponse = VELRELIA.IO.File.IsFilesIdentique(Variables.ConfigEVROTEC.NameFile & "1.tmp", Variables.ConfigEVROTEC.NameFile & "2.tmp")
        ' The prompt appears only when IsFilesIdentique returns True. Answering No, or not being
        ' prompted, still returns True.
        If bReponse AndAlso MessageBox.Show("Voulez-vous enregistrer vos modifications ?", Windows.Forms.Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.Yes Then
            ' Returning False here, when the user chose to save but IsSaisieValide rejects the
            ' input, is the only way this method reports failure.
            If IsSaisieValide() Then
                SauveEVROTEC()
            Else
                Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Writes the current form state to FileName. Variables.ConfigEVROTEC points at a fresh XMLConfig
    ''' while SauveEVROTEC runs, then the previous config is put back. The name ends in .tmp, so
    ''' SauveEVROTEC skips the database save for it.
    ''' </summary>
    Private Sub CreateTemporyFile(ByVal FileName As String)
        Dim xmlTempo As XMLConfig
        Dim xmlYoupi As XMLConfig

        Try
            ' A stale snapshot is deleted first. If the delete fails, the message is shown and the
            ' snapshot is still written.
            If System.IO.File.Exists(FileName) Then
                System.IO.File.Delete(FileName)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        xmlTempo = Variables.ConfigEVROTEC
        xmlYoupi = New XMLConfig(FileName)
        Variables.ConfigEVROTEC = xmlYoupi
        ' SauveEVROTEC is called with no config choice, so it clears and writes the scratch
        ' XMLConfig.
        SauveEVROTEC()
        Variables.ConfigEVROTEC = xmlTempo
    End Sub

    ''' <summary>
    ''' Mise en page du titre de la fenêtre
    ''' </summary>
    Private Sub TitleForm()
        Dim file As String = "Fichier chargé : " & sFichierEVROTEC & ".cfg"

        ' Sets the window title to "Configuration EVROTEC", five spaces, a dash, five spaces, then
        ' the loaded-file text. The label repeats the same text.
        Me.Text = "Configuration EVROTEC" & Space(5) & "-" & Space(5) & file
        lblInfoFileEVROTEC.Text = file
        lblInfoFileEVROTEC.Visible = True
    End Sub

    Private Function PreparerConnexionBDD() As Boolean
        Dim host As String
        Dim dbName As String
        Dim port As String

        ' The network option uses the typed address and network port. Any other choice connects to
        ' the loopback address on the local port.
        If optGen_CheminReseau.Checked Then
            host = txtGen_IpReseau.Text
            port = CStr(txtGen_PortReseau.Value)
        Else
            host = "127.0.0.1"
            port = CStr(txtGen_PortLocal.Value)
        End If
        dbName = GetDBName()
        ' The result is whatever InitConnexionBDD returns. SauveEVROTEC writes to the database
        ' only when it is True.
        Return InitConnexionBDD(host, port, True, dbName, False)
    End Function

    Private Sub ChargeTabPageGeneral()
        cboGen_Prog.Value = Variables.ConfigEVROTEC.Value("iProg", "TS")
        txtGen_CheminReseau.Text = Variables.ConfigEVROTEC.Value("sCheminReseau")
        txtGen_CheminUSB.Text = Variables.ConfigEVROTEC.Value("sCheminUSB")
        txtGen_CheminURL.Text = Variables.ConfigEVROTEC.Value("sCheminURL")
        ' The handler is called directly with Nothing arguments so that the controls depending on
        ' the sync mode match the loaded value before the other fields are set.
        optGen_ModeSynchro.Value = Variables.ConfigEVROTEC.Value("iModeSynchro", 0)
        chkGen_NoSynchroRepas.Checked = Variables.ConfigEVROTEC.Value("bNoSynchroRepas", False)
        optGen_ModeSynchro_ValueChanged(Nothing, Nothing)

        ' Ne plus synchroniser
        Dim iPeriodeRefresh As Integer = Variables.ConfigEVROTEC.Value("iPeriodeRefresh", 0)

        ' This replaces the value read from bNoSynchroRepas just above: the box ends up checked
        ' exactly when iPeriodeRefresh is 0, or when the key is missing.
        chkGen_NoSynchroRepas.Checked = iPeriodeRefresh = 0
        numGen_PeriodeRefresh.Text = CStr(iPeriodeRefresh)
        txtGen_NotRefreshFrom1.Value = Variables.ConfigEVROTEC.Value("sNotRefreshFrom1", "")
        txtGen_NotRefreshTo1.Value = Variables.ConfigEVROTEC.Value("sNotRefreshTo1", "")
        txtGen_NotRefreshFrom2.Value = Variables.ConfigEVROTEC.Value("sNotRefreshFrom2", "")
        txtGen_NotRefreshTo2.Value = Variables.ConfigEVROTEC.Value("sNotRefreshTo2", "")
        optGen_CheminUSB.Checked = Variables.ConfigEVROTEC.Value("bCheminUSB", False)
        optGen_CheminURL.Checked = Variables.ConfigEVROTEC.Value("bCheminURL", False)
        optGen_CheminLocal.Checked = Variables.ConfigEVROTEC.Value("bCheminLocal", True)
        optGen_CheminLocalement.Checked = Variables.ConfigEVROTEC.Value("bCheminLocalement", True)
        optGen_CheminReseau.Checked = Variables.ConfigEVROTEC.Value("bCheminReseau", False)
        ' The local address is always reset to loopback. GetIpAdresse is used only if IsValidIP
        ' rejects it.
        txtGen_IpLocal.Text = "127.0.0.1"
        If Not IsValidIP(txtGen_IpLocal.Text) Then
            txtGen_IpLocal.Text = GetIpAdresse
        End If
        txtGen_IpReseau.Text = Variables.ConfigEVROTEC.Value("sIpReseau", "0.0.0.0")
        ' Port defaults are the string "5432", assigned as text.
        txtGen_PortLocal.Text = Variables.ConfigEVROTEC.Value("iPortIpLocal", "5432")
        txtGen_PortReseau.Text = Variables.ConfigEVROTEC.Value("iPortIpReseau", "5432")

        'Indique que cette tab est chargée (pour l'activation de l'usine par ex.)
        tabEVROTEC.Tabs("General").Tag = True

        ' Both labels show the address the database connection would use, following the same
        ' network-or-local choice as PreparerConnexionBDD.
        lblKSK_EtabIP.Text = CStr(IIf(optGen_CheminReseau.Checked, txtGen_IpReseau.Text, txtGen_IpLocal.Text))
        lblSelf_SimulationBorneIP.Text = CStr(IIf(optGen_CheminReseau.Checked, txtGen_IpReseau.Text, txtGen_IpLocal.Text))

        cboGenFormatCarte2.Value = Variables.ConfigEVROTEC.Value("sFormatCarte2", "defaut")
    End Sub

End Class
