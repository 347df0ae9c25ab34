' Edits a FileConfigParam through a form: application, material and material type lists, an A or B
' relay and a delay for each command and button output, buzzer, battery and LED flags, and
' brightness. ChargeConfig calls Init, then copies a config into the controls and keeps it in
' _configParam. GetConfig writes the controls back into that same object, and IsModified compares
' the controls against it. Changing the application or material rebuilds the lists below it
' through SelectItemCombo. A change of type resets the relay delays. Both paths then raise
' SelectedFonctionnement. Combo handlers are detached while code fills the lists, so a
' programmatic selection does not start that chain.
Imports Mirozo.Materiel
Imports System.Resources
Public Class ControlConfigParam
    Implements IControlConfig

    ''' <summary>
    ''' Raised after the user or code changes the application, material or material type. It fires
    ''' after the dependent lists have been rebuilt.
    ''' </summary>
    Public Event SelectedFonctionnement As SelectedFonctionnementHandler
    ''' <summary>
    ''' GetString takes a String, so an integer argument becomes the resource name; for example,
    ''' GetString(0) reads the entry named "0". Both managers therefore label enum values by their
    ''' number.
    ''' </summary>
    Private rmMateriel As ResourceManager = New ResourceManager("Mirozo.UserControls.EnumMateriel", GetType(ControlConfigParam).Assembly)
    Private rmTypeMateriel As ResourceManager = New ResourceManager("Mirozo.UserControls.EnumTypeMateriel", GetType(ControlConfigParam).Assembly)
    ''' <summary>
    ''' Re-entrancy guard for cboAppliMateriel_SelectedIndexChanged. It is True only while
    ''' SelectItemCombo rebinds the combos.
    ''' </summary>
    Private selectionEnCours As Boolean = False
    ''' <summary>
    ''' Holds the config loaded by ChargeConfig. GetConfig writes into this same object, and
    ''' IsModified compares against it. A failed load sets it to Nothing.
    ''' </summary>
    Private _configParam As FileConfigParam
    ''' <summary>
    ''' Written only when ChargeConfig fails. It holds the relay key that was being loaded, followed
    ''' by the exception text.
    ''' </summary>
    Private _errorMessage As String = ""
    Private modeExpert As Boolean = False

    Public ReadOnly Property Appli As KeyValuePair(Of Integer, String)
        Get
            Return cboAppli.SelectedItem
        End Get
    End Property

    <ComponentModel.Browsable(False)>
    Public Property ConfigParam As FileConfigParam
        Get
            Return _configParam
        End Get
        Set(ByVal value As FileConfigParam)
            _configParam = value
        End Set
    End Property
    Public ReadOnly Property ErrorMessage As String Implements IControlConfig.ErrorMessage
        Get
            Return _errorMessage
        End Get
    End Property
    <ComponentModel.Description("Affiche les controles de maintenance en mode Expert")>
    <ComponentModel.DefaultValue(False)>
    <ComponentModel.Browsable(True)>
    Public Property Expert As Boolean Implements IControlConfig.Expert
        Get
            Return modeExpert
        End Get
        Set(value As Boolean)
            modeExpert = value
        End Set
    End Property

    ''' <summary>
    ''' Returns True at the first control that differs from the stored config. Each delay is
    ''' compared with the A or B delay chosen by the relay letter in the stored config, not by the
    ''' letter now in the combo. For example, with Com1RelaiAcces "A" and TempoCom1RelaiAAcces 3000,
    ''' a numeric value of 3000 counts as unchanged. The value of TempoCom1RelaiBAcces is ignored.
    ''' </summary>
    Public ReadOnly Property IsModified As Boolean Implements IControlConfig.IsModified
        Get
            ' Appli is cast with CInt because the code converts it to a number; the other keys are
            ' compared directly.
            If CType(cboAppli.SelectedItem, KeyValuePair(Of Integer, String)).Key <> CInt(_configParam.Appli) Then
                Return True
            End If
            If CType(cboMateriel.SelectedItem, KeyValuePair(Of Integer, String)).Key <> _configParam.Materiel Then
                Return True
            End If
            If CType(cboTypeMateriel.SelectedItem, KeyValuePair(Of Integer, String)).Key <> _configParam.TypeMateriel Then
                Return True
            End If
            If cboCom1Relai.Text <> _configParam.Com1RelaiAcces Then
                Return True
            End If
            If cboCom2Relai.Text <> _configParam.Com2RelaiAcces Then
                Return True
            End If
            If cboCom3Relai.Text <> _configParam.Com3RelaiAcces Then
                Return True
            End If
            If cboBp1Relai.Text <> _configParam.Bp1RelaiAcces Then
                Return True
            End If
            If cboBp2Relai.Text <> _configParam.Bp2RelaiAcces Then
                Return True
            End If
            If numCom1TempoRelai.Value <> IIf(_configParam.Com1RelaiAcces = "A", _configParam.TempoCom1RelaiAAcces, _configParam.TempoCom1RelaiBAcces) Then
                Return True
            End If
            If numCom2TempoRelai.Value <> IIf(_configParam.Com2RelaiAcces = "A", _configParam.TempoCom2RelaiAAcces, _configParam.TempoCom2RelaiBAcces) Then
                Return True
            End If
            If numCom3TempoRelai.Value <> IIf(_configParam.Com3RelaiAcces = "A", _configParam.TempoCom3RelaiAAcces, _configParam.TempoCom3RelaiBAcces) Then
                Return True
            End If
            If numCom4TempoRelai.Value <> IIf(_configParam.Com4RelaiAcces = "A", _configParam.TempoCom4RelaiAAcces, _configParam.TempoCom4RelaiBAcces) Then
                Return True
            End If
            If numBp1TempoRelai.Value <> IIf(_configParam.Bp1RelaiAcces = "A", _configParam.TempoBp1RelaiAAcces, _configParam.TempoBp1RelaiBAcces) Then
                Return True
            End If
            If numBp2TempoRelai.Value <> IIf(_configParam.Bp2RelaiAcces = "A", _configParam.TempoBp2RelaiAAcces, _configParam.TempoBp2RelaiBAcces) Then
                Return True
            End If
            If chkBuzzer.Checked <> _configParam.Buzzer Then
                Return True
            End If
            If chkBatterie.Checked <> _configParam.Batterie Then
                Return True
            End If
            If numLuminosite.Value <> _configParam.BandeauLuminosite Then
                Return True
            End If
            Return False
        End Get
    End Property

    ''' <summary>
    ''' At load, the material and type combos each get a single key-0 entry. The real lists are
    ''' built later, when an application is picked or Init runs.
    ''' </summary>
    Private Sub ControlConfigParam_Load(sender As Object, e As EventArgs) Handles Me.Load
        cboAppli.Items.Clear()
        RempliComboAppli()
        Dim dico As New Dictionary(Of Integer, String)
        dico.Add(0, rmMateriel.GetString(0))
        cboMateriel.DataSource = New BindingSource(dico, Nothing)
        cboMateriel.DisplayMember = "Value"
        cboMateriel.ValueMember = "Key"
        cboMateriel.SelectedIndex = 0
        Dim dico2 As New Dictionary(Of Integer, String)
        dico2.Add(0, rmTypeMateriel.GetString(0))
        cboTypeMateriel.DataSource = New BindingSource(dico2, Nothing)
        cboTypeMateriel.DisplayMember = "Value"
        cboTypeMateriel.ValueMember = "Key"
        cboTypeMateriel.SelectedIndex = 0

    End Sub
    ''' <summary>
    ''' Shared by the application and material combos. It sets the Relais tab's visibility, rebuilds
    ''' the dependent lists, then notifies listeners.
    ''' </summary>
    Private Sub cboAppliMateriel_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboAppli.SelectedIndexChanged, cboMateriel.SelectedIndexChanged
        Dim TabRelais As Infragistics.Win.UltraWinTabControl.UltraTab = tabMain.Tabs("TabRelais")
        ' The Relais tab is shown only for application key 6 or type key 3; SelectTempoRelais and
        ' ChargeConfig apply the same rule.
        ' Under Mono, SelectItemCombo's rebinding of cboMateriel raises this event again, which would
        ' recurse without end: the rebinding is left to the first call.
        If selectionEnCours Then Return
        ' Set before SelectItemCombo, so the SelectedIndexChanged events raised by its rebinding
        ' return immediately instead of rebuilding the lists again.
        selectionEnCours = True
        TabRelais.Visible = ((CType(cboAppli.SelectedItem, KeyValuePair(Of Integer, String)).Key = 6) OrElse (CType(cboTypeMateriel.SelectedItem, KeyValuePair(Of Integer, String)).Key = 3))
        SelectItemCombo(sender)
        selectionEnCours = False
        ' The guard is cleared first, so any handler of this event that changes a combo is
        ' processed normally.
        OnSelectedFonctionnement(e)
    End Sub

    ''' <summary>
    ''' A type change reloads default delays for every relay output. ChargeConfig detaches this
    ''' handler so that loaded delays are not overwritten.
    ''' </summary>
    Private Sub cboTypeMateriel_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboTypeMateriel.SelectedIndexChanged
        SelectTempoRelais(True)
        OnSelectedFonctionnement(e)
    End Sub

    ''' <summary>
    ''' ChangeValue False only sets tab visibility and hides the info label. True also shows the
    ''' label for type 3 and resets the six delays: 300 for type 3, 3000 for any other type.
    ''' </summary>
    Private Sub SelectTempoRelais(ChangeValue As Boolean)
        Dim TabRelais As Infragistics.Win.UltraWinTabControl.UltraTab = tabMain.Tabs("TabRelais")
        TabRelais.Visible = ((CType(cboAppli.SelectedItem, KeyValuePair(Of Integer, String)).Key = 6) OrElse (CType(cboTypeMateriel.SelectedItem, KeyValuePair(Of Integer, String)).Key = 3))
        ' When ChangeValue is False the label is hidden even for type 3, as happens after
        ' ChargeConfig.
        lblInfoTQSansRetour.Visible = If(ChangeValue, CType(cboTypeMateriel.SelectedItem, KeyValuePair(Of Integer, String)).Key = 3, False)
        If ChangeValue Then
            If CType(cboTypeMateriel.SelectedItem, KeyValuePair(Of Integer, String)).Key = 3 Then
                numCom1TempoRelai.Value = 300
                numCom2TempoRelai.Value = 300
                numCom3TempoRelai.Value = 300
                numCom4TempoRelai.Value = 300
                numBp1TempoRelai.Value = 300
                numBp2TempoRelai.Value = 300
            Else
                numCom1TempoRelai.Value = 3000
                numCom2TempoRelai.Value = 3000
                numCom3TempoRelai.Value = 3000
                numCom4TempoRelai.Value = 3000
                numBp1TempoRelai.Value = 3000
                numBp2TempoRelai.Value = 3000
            End If
        End If
    End Sub

    Private Sub SelectItemCombo(ByVal sender As ComboBox)

        Dim dico As New Dictionary(Of Integer, String)
        ' Both keys are read before any rebinding. The branches below therefore act on the
        ' material that was selected when the event fired, not on the first item of a newly filled
        ' list.
        Dim MaterielKey As Integer = CType(cboMateriel.SelectedItem, KeyValuePair(Of Integer, String)).Key
        Dim AppliKey As Integer = CType(cboAppli.SelectedItem, KeyValuePair(Of Integer, String)).Key
        Console.WriteLine(MaterielKey & " " & AppliKey)

        ' Application 0 or 6 reduces both lists to a single key-0 entry. The material entry takes
        ' its label from the type resources.
        If (AppliKey = 6) OrElse (AppliKey = 0) Then

            dico.Add(0, rmTypeMateriel.GetString(0))
            cboMateriel.DataSource = New BindingSource(dico, Nothing)
            cboMateriel.DisplayMember = "Value"
            cboMateriel.ValueMember = "Key"
            dico = New Dictionary(Of Integer, String)

            dico.Add(0, rmTypeMateriel.GetString(0))
            cboTypeMateriel.DataSource = New BindingSource(dico, Nothing)
            cboTypeMateriel.DisplayMember = "Value"
            cboTypeMateriel.ValueMember = "Key"

        ElseIf (AppliKey = 2) Then
            ' Application 2 offers only material key 1, with a fixed label, and type 0.
            dico.Add(1, "Borne murale")
            cboMateriel.DataSource = New BindingSource(dico, Nothing)
            cboMateriel.DisplayMember = "Value"
            cboMateriel.ValueMember = "Key"

            dico = New Dictionary(Of Integer, String)
            dico.Add(0, rmTypeMateriel.GetString(0))
            cboTypeMateriel.DataSource = New BindingSource(dico, Nothing)
            cboTypeMateriel.DisplayMember = "Value"
            cboTypeMateriel.ValueMember = "Key"

        ElseIf (AppliKey = 1) Then

            ' Application 1: the full material list is loaded only while the combo still holds a
            ' single placeholder. Switching between materials keeps the current list and
            ' selection. Material 6 hides pnlComplement, and materials 2, 3 and 4 get the full
            ' type list.
            If (cboMateriel.Items.Count = 1) Then RempliComboMateriel(False)
            pnlComplement.Visible = MaterielKey <> 6
            If (MaterielKey = 4) OrElse (MaterielKey = 2) OrElse (MaterielKey = 3) Then
                RempliComboTypeMateriel(False)
            Else
                dico = New Dictionary(Of Integer, String)
                dico.Add(0, rmTypeMateriel.GetString(0))
                cboTypeMateriel.DataSource = New BindingSource(dico, Nothing)
                cboTypeMateriel.DisplayMember = "Value"
                cboTypeMateriel.ValueMember = "Key"
            End If
        End If
        ' Brightness is reset on every application or material change: 30 for application 1 with
        ' material 5, 100 otherwise. For example, application 1 with material 4 gives 100.
        numLuminosite.Value = IIf((AppliKey = 1) AndAlso (MaterielKey = 5), 30, 100)

        chkLedEtat.Visible = False

    End Sub

    ''' <summary>
    ''' The first entry is key 0, "Aucune". IsSaisieValide relies on index 0 meaning that no
    ''' application is chosen.
    ''' </summary>
    Private Sub RempliComboAppli()
        Dim dico As New Dictionary(Of Integer, String)
        dico.Add(0, "Aucune")
        dico.Add(2, "Réservation")
        dico.Add(6, "Accès")
        dico.Add(1, "Self")
        cboAppli.DataSource = New BindingSource(dico, Nothing)
        cboAppli.DisplayMember = "Value"
        cboAppli.ValueMember = "Key"
        cboAppli.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' AucunOnly True keeps only value 0. False keeps every value above 0, so the placeholder and
    ''' any negative value are dropped. Two enum names sharing one value would make Add throw.
    ''' </summary>
    Private Sub RempliComboMateriel(Optional AucunOnly As Boolean = False)
        Dim dico As New Dictionary(Of Integer, String)
        For Each val As Integer In [Enum].GetValues(GetType(FileConfigParam.EnumMateriel))
            If (Not AucunOnly AndAlso val > 0) OrElse (AucunOnly AndAlso val = 0) Then dico.Add(val, rmMateriel.GetString(val))
        Next
        cboMateriel.DataSource = New BindingSource(dico, Nothing)
        cboMateriel.DisplayMember = "Value"
        cboMateriel.ValueMember = "Key"
    End Sub
    ''' <summary>
    ''' AucunOnly True adds only value 0. False adds every value, except that values of 0 or below
    ''' are skipped when material 4 is selected. For example, material 4 gets only positive types,
    ''' while material 2 also gets type 0.
    ''' </summary>
    Private Sub RempliComboTypeMateriel(Optional AucunOnly As Boolean = False)
        Dim dico As New Dictionary(Of Integer, String)
        For Each val As Integer In [Enum].GetValues(GetType(FileConfigParam.EnumTypeMateriel))
            ' With AucunOnly True, a non-zero value enters this block and is skipped, while 0
            ' bypasses it and is added.
            If (AucunOnly = False OrElse val <> 0) Then
                If AucunOnly Then Continue For
                If (val <= 0 AndAlso CType(cboMateriel.SelectedItem, KeyValuePair(Of Integer, String)).Key = 4) Then Continue For
            End If
            dico.Add(val, rmTypeMateriel.GetString(val))
        Next
        cboTypeMateriel.DataSource = New BindingSource(dico, Nothing)
        cboTypeMateriel.DisplayMember = "Value"
        cboTypeMateriel.ValueMember = "Key"
    End Sub

    ''' <summary>
    ''' Returns False, with ErrorMessage set and _configParam cleared, if any step inside the Try
    ''' throws. A Nothing config also ends here, through the first property access.
    ''' </summary>
    Public Function ChargeConfig(config As FileConfigBase) As Boolean Implements IControlConfig.ChargeConfig
        ' Each relay block sets this key before setting its numeric value. If the value is outside
        ' the control's range and the setter throws, the message names that relay, for example
        ' "TEMPO_COM2_RELB_ACCES=…".
        Dim stTempo As String = ""
        ' Implicit narrowing from the base type happens before the Try. A config of another
        ' derived type throws to the caller instead of returning False.
        Dim MyConfig As FileConfigParam = config
        Try
            Init()
            ' Removed after Init, because Init re-attaches it. Selecting the loaded type at the
            ' end would otherwise call SelectTempoRelais(True) and replace the loaded delays with
            ' 300 or 3000. The Finally block always restores it.
            RemoveHandler cboTypeMateriel.SelectedIndexChanged, AddressOf cboTypeMateriel_SelectedIndexChanged
            tabMain.Tabs("TabRelais").Visible = ((MyConfig.Appli = 6) OrElse (MyConfig.TypeMateriel = FileConfigParam.EnumTypeMateriel.TQ_SANS_RETOUR))
            Select Case MyConfig.Com1RelaiAcces
                Case "A"c
                    stTempo = "TEMPO_COM1_RELA_ACCES=" & MyConfig.TempoCom1RelaiAAcces
                    numCom1TempoRelai.Value = MyConfig.TempoCom1RelaiAAcces
                    cboCom1Relai.SelectedItem = "A"

                ' Any letter other than 'A' loads the B delay and selects "B".
                Case Else
                    stTempo = "TEMPO_COM1_RELB_ACCES=" & MyConfig.TempoCom1RelaiBAcces
                    numCom1TempoRelai.Value = MyConfig.TempoCom1RelaiBAcces
                    cboCom1Relai.SelectedItem = "B"
            End Select
            Select Case MyConfig.Com2RelaiAcces
                Case "A"c
                    stTempo = "TEMPO_COM2_RELA_ACCES=" & MyConfig.TempoCom2RelaiAAcces
                    numCom2TempoRelai.Value = MyConfig.TempoCom2RelaiAAcces
                    cboCom2Relai.SelectedItem = "A"

                Case Else
                    stTempo = "TEMPO_COM2_RELB_ACCES=" & MyConfig.TempoCom2RelaiBAcces
                    numCom2TempoRelai.Value = MyConfig.TempoCom2RelaiBAcces
                    cboCom2Relai.SelectedItem = "B"
            End Select
            Select Case MyConfig.Com3RelaiAcces
                Case "A"c
                    stTempo = "TEMPO_COM3_RELA_ACCES=" & MyConfig.TempoCom3RelaiAAcces
                    numCom3TempoRelai.Value = MyConfig.TempoCom3RelaiAAcces
                    cboCom3Relai.SelectedItem = "A"

                Case Else
                    stTempo = "TEMPO_COM3_RELB_ACCES=" & MyConfig.TempoCom3RelaiBAcces
                    numCom3TempoRelai.Value = MyConfig.TempoCom3RelaiBAcces
                    cboCom3Relai.SelectedItem = "B"
            End Select

            Select Case MyConfig.Com4RelaiAcces
                Case "A"c
                    stTempo = "TEMPO_COM4_RELA_ACCES=" & MyConfig.TempoCom4RelaiAAcces
                    numCom4TempoRelai.Value = MyConfig.TempoCom4RelaiAAcces
                    cboCom4Relai.SelectedItem = "A"

                Case Else
                    stTempo = "TEMPO_COM4_RELB_ACCES=" & MyConfig.TempoCom4RelaiBAcces
                    numCom4TempoRelai.Value = MyConfig.TempoCom4RelaiBAcces
                    cboCom4Relai.SelectedItem = "B"
            End Select
            Select Case MyConfig.Bp1RelaiAcces
                Case "A"c
                    stTempo = "TEMPO_BP1_RELA_ACCES=" & MyConfig.TempoBp1RelaiAAcces
                    numBp1TempoRelai.Value = MyConfig.TempoBp1RelaiAAcces
                    cboBp1Relai.SelectedItem = "A"

                Case Else
                    stTempo = "TEMPO_BP1_RELB_ACCES=" & MyConfig.TempoBp1RelaiBAcces
                    numBp1TempoRelai.Value = MyConfig.TempoBp1RelaiBAcces
                    cboBp1Relai.SelectedItem = "B"
            End Select
            Select Case MyConfig.Bp2RelaiAcces
                Case "A"c
                    stTempo = "TEMPO_BP2_RELA_ACCES=" & MyConfig.TempoBp2RelaiAAcces
                    numBp2TempoRelai.Value = MyConfig.TempoBp2RelaiAAcces
                    cboBp2Relai.SelectedItem = "A"

                Case Else
                    stTempo = "TEMPO_BP2_RELB_ACCES=" & MyConfig.TempoBp2RelaiBAcces
                    numBp2TempoRelai.Value = MyConfig.TempoBp2RelaiBAcces
                    cboBp2Relai.SelectedItem = "B"
            End Select

            chkBuzzer.Checked = MyConfig.Buzzer
            chkBatterie.Checked = MyConfig.Batterie
            chkLedEtat.Checked = MyConfig.LedEtat
            numLuminosite.Value = MyConfig.BandeauLuminosite
            ' The order matters. Setting the application fires the cascade that rebuilds the
            ' material list, so the loaded material can then be found. The material selection in
            ' turn shapes the type list before the type is selected.
            cboAppli.SelectedValue = CInt(MyConfig.Appli)
            cboMateriel.SelectedValue = CInt(MyConfig.Materiel)
            cboTypeMateriel.SelectedValue = CInt(MyConfig.TypeMateriel)
            ' Recomputes tab visibility for the final selection without touching the delays just
            ' loaded.
            SelectTempoRelais(False)
            _configParam = MyConfig
            Return True

        Catch ex As Exception
            _errorMessage = "Erreur de format de données sur le paramètre " & stTempo & vbCrLf & vbCrLf & ex.Message
            _configParam = Nothing
            Return False
        Finally
            AddHandler cboTypeMateriel.SelectedIndexChanged, AddressOf cboTypeMateriel_SelectedIndexChanged
        End Try

    End Function

    ''' <summary>
    ''' Updates the loaded object in place, or a new one if nothing was loaded, and returns it. For
    ''' each output, only the delay of the selected relay is written, while the other letter's delay
    ''' keeps its previous value. For example, "B" with 500 sets Com1RelaiAcces 'B' and
    ''' TempoCom1RelaiBAcces 500. An exception stops the copy at that point, and the partly updated
    ''' object is still returned.
    ''' </summary>
    Public Function GetConfig() As FileConfigBase Implements IControlConfig.GetConfig
        Try
            If _configParam Is Nothing Then
                _configParam = New FileConfigParam
            End If
            ' SelectedValue is the dictionary key, so each combo's integer key is converted back
            ' into the config's field type.
            _configParam.Appli = cboAppli.SelectedValue
            _configParam.Materiel = cboMateriel.SelectedValue
            _configParam.TypeMateriel = cboTypeMateriel.SelectedValue

            ' A selection that is neither "A" nor "B" leaves both the letter and the delays
            ' unchanged.
            If cboCom1Relai.SelectedItem = "A" Then
                _configParam.Com1RelaiAcces = "A"c
                _configParam.TempoCom1RelaiAAcces = numCom1TempoRelai.Value
            End If
            If cboCom1Relai.SelectedItem = "B" Then
                _configParam.Com1RelaiAcces = "B"c
                _configParam.TempoCom1RelaiBAcces = numCom1TempoRelai.Value
            End If

            If cboCom2Relai.SelectedItem = "A" Then
                _configParam.Com2RelaiAcces = "A"c
                _configParam.TempoCom2RelaiAAcces = numCom2TempoRelai.Value
            End If
            If cboCom2Relai.SelectedItem = "B" Then
                _configParam.Com2RelaiAcces = "B"c
                _configParam.TempoCom2RelaiBAcces = numCom2TempoRelai.Value
            End If
            If cboCom3Relai.SelectedItem = "A" Then
                _configParam.Com3RelaiAcces = "A"c
                _configParam.TempoCom3RelaiAAcces = numCom3TempoRelai.Value
            End If
            If cboCom3Relai.SelectedItem = "B" Then
                _configParam.Com3RelaiAcces = "B"c
                _configParam.TempoCom3RelaiBAcces = numCom3TempoRelai.Value
            End If
            If cboCom4Relai.SelectedItem = "A" Then
                _configParam.Com4RelaiAcces = "A"c
                _configParam.TempoCom4RelaiAAcces = numCom4TempoRelai.Value
            End If
            If cboCom4Relai.SelectedItem = "B" Then
                _configParam.Com4RelaiAcces = "B"c
                _configParam.TempoCom4RelaiBAcces = numCom4TempoRelai.Value
            End If
            If cboBp1Relai.SelectedItem = "A" Then
                _configParam.Bp1RelaiAcces = "A"c
                _configParam.TempoBp1RelaiAAcces = numBp1TempoRelai.Value
            End If
            If cboBp1Relai.SelectedItem = "B" Then
                _configParam.Bp1RelaiAcces = "B"c
                _configParam.TempoBp1RelaiBAcces = numBp1TempoRelai.Value
            End If
            If cboBp2Relai.SelectedItem = "A" Then
                _configParam.Bp2RelaiAcces = "A"c
                _configParam.TempoBp2RelaiAAcces = numBp2TempoRelai.Value
            End If
            If cboBp2Relai.SelectedItem = "B" Then
                _configParam.Bp2RelaiAcces = "B"c
                _configParam.TempoBp2RelaiBAcces = numBp2TempoRelai.Value
            End If
            _configParam.Buzzer = chkBuzzer.Checked
            _configParam.Batterie = chkBatterie.Checked
            _configParam.LedEtat = chkLedEtat.Checked
            _configParam.BandeauLuminosite = numLuminosite.Value
        Catch
        End Try
        Return _configParam
    End Function

    ''' <summary>
    ''' Rebuilds the combos with their handlers detached, so filling them neither runs the cascade
    ''' nor raises SelectedFonctionnement. It then restores the default relay selection, 3000 ms
    ''' delays and brightness 30.
    ''' </summary>
    Public Sub Init() Implements IControlConfig.Init
        ' RemoveHandler drops the subscription made by the Handles clause, so each pair below
        ' leaves exactly one subscription per handler.
        RemoveHandler cboAppli.SelectedIndexChanged, AddressOf cboAppliMateriel_SelectedIndexChanged
        RemoveHandler cboMateriel.SelectedIndexChanged, AddressOf cboAppliMateriel_SelectedIndexChanged
        RemoveHandler cboTypeMateriel.SelectedIndexChanged, AddressOf cboTypeMateriel_SelectedIndexChanged
        ' After this, the material and type combos each hold only their key-0 entry until an
        ' application change rebuilds them.
        RempliComboAppli()
        RempliComboMateriel(True)
        RempliComboTypeMateriel(True)
        AddHandler cboAppli.SelectedIndexChanged, AddressOf cboAppliMateriel_SelectedIndexChanged
        AddHandler cboMateriel.SelectedIndexChanged, AddressOf cboAppliMateriel_SelectedIndexChanged
        AddHandler cboTypeMateriel.SelectedIndexChanged, AddressOf cboTypeMateriel_SelectedIndexChanged
        cboCom1Relai.SelectedIndex = 0
        cboCom2Relai.SelectedIndex = 0
        cboCom3Relai.SelectedIndex = 0
        cboBp1Relai.SelectedIndex = 0
        cboBp2Relai.SelectedIndex = 0
        numCom1TempoRelai.Value = 3000
        numCom2TempoRelai.Value = 3000
        numCom3TempoRelai.Value = 3000
        numCom4TempoRelai.Value = 3000
        numBp1TempoRelai.Value = 3000
        numBp2TempoRelai.Value = 3000
        numLuminosite.Value = 30
    End Sub

    ''' <summary>
    ''' Valid only when an entry after the first, "Aucune", is selected.
    ''' </summary>
    Public Function IsSaisieValide() As Boolean Implements IControlConfig.IsSaisieValide
        Return cboAppli.SelectedIndex > 0
    End Function

    ''' <summary>
    ''' The sender is always this control and the arguments are passed through from the combo event
    ''' that triggered it.
    ''' </summary>
    Protected Sub OnSelectedFonctionnement(ByVal e As EventArgs)
        RaiseEvent SelectedFonctionnement(Me, e)
    End Sub

    ''' <summary>
    ''' Signature expected by listeners of SelectedFonctionnement.
    ''' </summary>
    Public Delegate Sub SelectedFonctionnementHandler(ByVal sender As Object, ByVal e As EventArgs)
End Class
