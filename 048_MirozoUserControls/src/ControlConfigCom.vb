' Edits the four COM port assignments of a FileConfigCom through four combo boxes, each bound to
' its own filtered DataView, and shows a firmware button per port. Load binds the data sources and
' attaches the change handler. ChargeConfig resets the combos with Init, then selects the stored
' values with that handler detached. GetConfig parses the selected keys back into the same
' FileConfigCom, while setting ConfigParam picks default assignments from the equipment type.
' After each of these paths, and after every user change, SelectIPG recomputes which port rows are
' shown. The Expert flag and a LORDALIN selection together decide each firmware button's
' visibility.
Imports Mirozo.Materiel
Imports System.Windows.Forms
Imports System.ComponentModel

''' <summary>
''' Four serial-port selectors, one per COM. Each combo is bound to its own DataView with key 0 to
''' 5. A port set to IPG hides the other three rows, and a port set to LORDALIN shows its firmware
''' button in expert mode.
''' </summary>
Public Class ControlConfigCom
    Implements IControlConfig

    ''' <summary>
    ''' Handler signature for FirmwareClick; the PortComEventArgs carries the number of the COM
    ''' whose button was pressed.
    ''' </summary>
    Public Delegate Sub FirmwareHandler(ByVal sender As Object, ByVal e As PortComEventArgs)

    Public Event FirmwareClick As FirmwareHandler

    <Browsable(False)>
    Public ReadOnly Property Com1 As FileConfigCom.EnumTSCom
        Get
            ' SelectedValue is the integer key of the chosen row, cast to the enum member with
            ' that number; when nothing is selected, casting Nothing yields the member numbered 0.
            Return CType(cboCom1.SelectedValue, FileConfigCom.EnumTSCom)
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property Com2 As FileConfigCom.EnumTSCom
        Get
            Return CType(cboCom2.SelectedValue, FileConfigCom.EnumTSCom)
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property Com3 As FileConfigCom.EnumTSCom
        Get
            Return CType(cboCom3.SelectedValue, FileConfigCom.EnumTSCom)
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property Com4 As FileConfigCom.EnumTSCom
        Get
            Return CType(cboCom4.SelectedValue, FileConfigCom.EnumTSCom)
        End Get
    End Property

    ''' <summary>
    ''' Holds the configuration last given to ChargeConfig, or the one GetConfig creates when none
    ''' was loaded; GetConfig writes the selections back into this same object.
    ''' </summary>
    <Browsable(False)>
    Public Property ConfigCom As FileConfigCom

    ''' <summary>
    ''' Set only by ChargeConfig's Catch block and not reset on a later successful load, so it
    ''' describes the last failure.
    ''' </summary>
    Private _ErrorMessage As String = ""
    <Browsable(False)>
    Public ReadOnly Property ErrorMessage As String Implements IControlConfig.ErrorMessage
        Get
            Return _ErrorMessage
        End Get
    End Property

    Private _modeExpert As Boolean = False
    <Description("Affiche les controles de maintenance en mode Expert")>
    <DefaultValue(False)>
    <Browsable(True)>
    Public Property Expert As Boolean Implements IControlConfig.Expert
        Get
            Return _modeExpert
        End Get
        Set(value As Boolean)
            ' Each button is shown only when its port holds LORDALIN and the new mode is expert;
            ' for example, COM2 set to LORDALIN with Expert False keeps cmdCom2Firmware hidden.
            _modeExpert = value
            'Com 1
            cmdCom1Firmware.Visible = If(Not cboCom1.SelectedValue = FileConfigCom.EnumTSCom.LORDALIN, False, value)
            'Com 2
            cmdCom2Firmware.Visible = If(Not cboCom2.SelectedValue = FileConfigCom.EnumTSCom.LORDALIN, False, value)
            'Com 3
            cmdCom3Firmware.Visible = If(Not cboCom3.SelectedValue = FileConfigCom.EnumTSCom.LORDALIN, False, value)
            'Com 4
            cmdCom4Firmware.Visible = If(Not cboCom4.SelectedValue = FileConfigCom.EnumTSCom.LORDALIN, False, value)
        End Set
    End Property

    Private _configParam As FileConfigParam
    <Browsable(False)>
    Public Property ConfigParam As FileConfigParam
        Get
            Return _configParam
        End Get
        Set(value As FileConfigParam)
            _configParam = value

            ' Each combo has its own DataTable, so changing COM3's filter leaves the other three
            ' lists untouched; this step first restores COM3 to the list without IPG before
            ' defaults are applied.
            If cboCom3.DataSource Is Nothing = False Then
                CType(cboCom3.DataSource, DataView).RowFilter = "key <> " & 4
            End If
            ' Keys are the rows of GetDataviewCOM: 0 AUCUN, 1 LASER RS232, 2 SANS CONTACT
            ' LORDALIN, 3 IMPRIMANTE TG2460x, 4 IPG.
            If _configParam Is Nothing Then
                ' With no parameters loaded, COM1 defaults to the LORDALIN reader and the other
                ' ports to none, the same as the final Else branch.
                cboCom1.SelectedValue = 2
                cboCom2.SelectedValue = 0
                cboCom3.SelectedValue = 0
                cboCom4.SelectedValue = 0
            ElseIf _configParam.Materiel = FileConfigParam.EnumMateriel.BORNE_MURALE OrElse _configParam.Materiel = FileConfigParam.EnumMateriel.TOURNIQUET Then
                cboCom1.SelectedValue = 2
                cboCom2.SelectedValue = 1
                cboCom3.SelectedValue = 0
                cboCom4.SelectedValue = 0
            ElseIf _configParam.Materiel = FileConfigParam.EnumMateriel.B1000X_DROITE OrElse _configParam.Materiel = FileConfigParam.EnumMateriel.B1000X_GAUCHE Then
                ' For either B1000X side, the printer goes on COM3 in addition to the reader on
                ' COM1 and the laser on COM2.
                cboCom1.SelectedValue = 2
                cboCom2.SelectedValue = 1
                cboCom3.SelectedValue = 3
                cboCom4.SelectedValue = 0
            ElseIf _configParam.Materiel = FileConfigParam.EnumMateriel.DAPX Then
                cboCom1.SelectedValue = 2
                cboCom2.SelectedValue = 0
                cboCom3.SelectedValue = 0
                cboCom4.SelectedValue = 0
            ElseIf _configParam.Materiel = FileConfigParam.EnumMateriel.DAP_IPG Then
                cboCom1.SelectedValue = 0
                cboCom2.SelectedValue = 0
                cboCom3.SelectedValue = 4
                cboCom4.SelectedValue = 0
                ' For DAP_IPG, COM3's list is narrowed to the IPG row alone, so IPG is the only
                ' choice offered on that port.
                CType(Me.cboCom3.DataSource, DataView).RowFilter = "key = " & 4
            Else
                cboCom1.SelectedValue = 2
                cboCom2.SelectedValue = 0
                cboCom3.SelectedValue = 0
                cboCom4.SelectedValue = 0
            End If

            ' Recomputes panel visibility, because DAP_IPG puts IPG on COM3 and the other branches
            ' may need all rows shown again.
            SelectIPG()
        End Set
    End Property

    <Browsable(False)>
    Public ReadOnly Property IsModified As Boolean Implements IControlConfig.IsModified
        Get
            If cboCom1.SelectedIndex <> ConfigCom.COM1 Then
                Return True
            ElseIf cboCom2.SelectedIndex <> ConfigCom.COM2 Then
                Return True
            ElseIf cboCom3.SelectedIndex <> ConfigCom.COM3 Then
                Return True
            ElseIf cboCom4.SelectedIndex <> ConfigCom.COM4 Then
                Return True
            End If
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Clearing Items first is needed because a ComboBox refuses a DataSource while it still holds
    ''' manually added items.
    ''' </summary>
    Private Sub ControlConfigCom_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        cboCom1.Items.Clear()
        cboCom2.Items.Clear()
        cboCom3.Items.Clear()
        cboCom4.Items.Clear()

        cboCom1.DataSource = GetDataviewCOM(1)
        cboCom1.DisplayMember = "Value"
        cboCom1.ValueMember = "Key"

        cboCom2.DataSource = GetDataviewCOM(2)
        cboCom2.DisplayMember = "Value"
        cboCom2.ValueMember = "Key"

        cboCom3.DataSource = GetDataviewCOM(3)
        cboCom3.DisplayMember = "Value"
        cboCom3.ValueMember = "Key"

        cboCom4.DataSource = GetDataviewCOM(4)
        cboCom4.DisplayMember = "Value"
        cboCom4.ValueMember = "Key"

        ' Handlers are attached only after the data sources are bound, so the binding itself does
        ' not run the visibility logic.
        AddHandler cboCom1.SelectedValueChanged, AddressOf cboCom_SelectedValueChanged
        AddHandler cboCom2.SelectedValueChanged, AddressOf cboCom_SelectedValueChanged
        AddHandler cboCom3.SelectedValueChanged, AddressOf cboCom_SelectedValueChanged
        AddHandler cboCom4.SelectedValueChanged, AddressOf cboCom_SelectedValueChanged
    End Sub

    Private Sub cboCom_SelectedValueChanged(sender As Object, e As EventArgs)
        'Permet de savoir quelle COM est sélectionné
        Dim numCom As Short = ControlConfigLecteurLordalin.GetComControlLordalin(CType(sender, Windows.Forms.Control))

        If numCom = 1 Then
            cmdCom1Firmware.Visible = If(cboCom1.SelectedValue = FileConfigCom.EnumTSCom.LORDALIN AndAlso _modeExpert, True, False)
        End If
        If numCom = 2 Then
            cmdCom2Firmware.Visible = If(cboCom2.SelectedValue = FileConfigCom.EnumTSCom.LORDALIN AndAlso _modeExpert, True, False)
        End If
        If numCom = 3 Then
            cmdCom3Firmware.Visible = If(cboCom3.SelectedValue = FileConfigCom.EnumTSCom.LORDALIN AndAlso _modeExpert, True, False)
        End If
        If numCom = 4 Then
            cmdCom4Firmware.Visible = If(cboCom4.SelectedValue = FileConfigCom.EnumTSCom.LORDALIN AndAlso _modeExpert, True, False)
        End If

        ' Runs after every selection change, so choosing or leaving IPG on any port immediately
        ' hides or restores the other rows.
        SelectIPG()
    End Sub

    Private Sub cmdFirmware_Click(sender As Object, e As EventArgs) Handles cmdCom1Firmware.Click
        'Permet de savoir quelle COM est sélectionné
        Dim numCom As Integer = ControlConfigLecteurLordalin.GetComControlLordalin(CType(sender, Windows.Forms.Control))

        ' Forwards the press to FirmwareClick subscribers, tagged with the COM number found from
        ' the sender.
        OnFirmwareClick(New PortComEventArgs(numCom))
    End Sub

    Private Sub SelectIPG()
        ' The first port holding IPG, checked in order COM1 to COM4, wins; its own panel's
        ' visibility is left as it was, and the three others are hidden.
        If Me.cboCom1.SelectedValue = FileConfigCom.EnumTSCom.IPG Then
            Me.pnlCom2.Visible = False
            Me.pnlCom3.Visible = False
            Me.pnlCom4.Visible = False
        ElseIf Me.cboCom2.SelectedValue = FileConfigCom.EnumTSCom.IPG Then
            Me.pnlCom1.Visible = False
            Me.pnlCom3.Visible = False
            Me.pnlCom4.Visible = False
        ElseIf Me.cboCom3.SelectedValue = FileConfigCom.EnumTSCom.IPG Then
            Me.pnlCom1.Visible = False
            Me.pnlCom2.Visible = False
            Me.pnlCom4.Visible = False
        ElseIf Me.cboCom4.SelectedValue = FileConfigCom.EnumTSCom.IPG Then
            Me.pnlCom1.Visible = False
            Me.pnlCom2.Visible = False
            Me.pnlCom3.Visible = False
        Else
            ' With no port on IPG, all four rows are shown again, undoing any earlier hiding.
            Me.pnlCom2.Visible = True
            Me.pnlCom1.Visible = True
            Me.pnlCom3.Visible = True
            Me.pnlCom4.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' A new DataTable is built on every call, so each combo owns a separate DefaultView whose
    ''' RowFilter can change without affecting the others.
    ''' </summary>
    Private Function GetDataviewCOM(numCom As Integer) As DataView
        Dim dic As New Dictionary(Of Integer, String)
        Dim bsDic As New DataTable("configCom")
        bsDic.Columns.Add("key", GetType(Integer))
        bsDic.Columns.Add("value", GetType(String))

        bsDic.Rows.Add(0, "AUCUN")
        bsDic.Rows.Add(1, "LASER RS232")
        bsDic.Rows.Add(2, "SANS CONTACT LORDALIN")
        bsDic.Rows.Add(3, "IMPRIMANTE TG2460x")
        bsDic.Rows.Add(4, "IPG")
        bsDic.Rows.Add(5, "LOG")

        ' IPG is left out of every list by default; only COM3's filter is later replaced to offer
        ' it.
        bsDic.DefaultView.RowFilter = "key <> " & 4
        Return bsDic.DefaultView

    End Function


    Public Function ChargeConfig(ByVal config As FileConfigBase) As Boolean Implements IControlConfig.ChargeConfig
        Dim message As String = ""
        Dim c As FileConfigCom = CType(config, FileConfigCom)
        Try
            ' The handler is detached so that each programmatic selection below does not trigger
            ' SelectIPG and button updates midway through loading.
            RemoveHandler cboCom1.SelectedValueChanged, AddressOf cboCom_SelectedValueChanged
            RemoveHandler cboCom2.SelectedValueChanged, AddressOf cboCom_SelectedValueChanged
            RemoveHandler cboCom3.SelectedValueChanged, AddressOf cboCom_SelectedValueChanged
            RemoveHandler cboCom4.SelectedValueChanged, AddressOf cboCom_SelectedValueChanged

            ' Resets every combo to its first row and restores COM3's filter, so values missing
            ' from the new config start from a known state.
            Init()

            ' The message records which parameter is being applied, so an exception reports the
            ' port that failed, for example "COM3=4".
            message = "COM1=" & c.COM1
            cboCom1.SelectedValue = CInt(c.COM1)
            Me.cmdCom1Firmware.Visible = If(cboCom1.SelectedValue = FileConfigCom.EnumTSCom.LORDALIN AndAlso _modeExpert, True, False)
            ' The Tag keeps the value read from the file alongside the on-screen selection.
            cboCom1.Tag = c.COM1

            message = "COM2=" & c.COM2
            Me.cboCom2.SelectedValue = CInt(c.COM2)
            Me.cmdCom2Firmware.Visible = If(cboCom2.SelectedValue = FileConfigCom.EnumTSCom.LORDALIN AndAlso _modeExpert, True, False)
            Me.cboCom2.Tag = c.COM2

            message = "COM3=" & c.COM3
            ' COM3's filter must include the IPG row before the selection is made; otherwise
            ' SelectedValue 4 would match no visible row.
            If c.COM3 = FileConfigCom.EnumTSCom.IPG Then
                CType(Me.cboCom3.DataSource, DataView).RowFilter = "key = " & 4
            End If
            Me.cboCom3.SelectedValue = CInt(c.COM3)
            Me.cmdCom3Firmware.Visible = If(cboCom3.SelectedValue = FileConfigCom.EnumTSCom.LORDALIN AndAlso _modeExpert, True, False)
            Me.cboCom3.Tag = c.COM3

            message = "COM4=" & c.COM4
            Me.cboCom4.SelectedValue = CInt(c.COM4)
            Me.cmdCom4Firmware.Visible = If(cboCom4.SelectedValue = FileConfigCom.EnumTSCom.LORDALIN AndAlso _modeExpert, True, False)
            Me.cboCom4.Tag = c.COM4

            ConfigCom = c

            ' Runs once after all four ports are set, with the handler still detached, so the rows
            ' reflect the loaded combination.
            SelectIPG()
            Return True
        Catch ex As Exception
            _ErrorMessage = "Erreur de format de données sur le paramètre " & message & vbCrLf & vbCrLf & ex.Message
            Return False
        Finally
            ' Reattached in Finally so the combos stay live even when loading throws partway
            ' through.
            AddHandler cboCom1.SelectedValueChanged, AddressOf cboCom_SelectedValueChanged
            AddHandler cboCom2.SelectedValueChanged, AddressOf cboCom_SelectedValueChanged
            AddHandler cboCom3.SelectedValueChanged, AddressOf cboCom_SelectedValueChanged
            AddHandler cboCom4.SelectedValueChanged, AddressOf cboCom_SelectedValueChanged
        End Try
    End Function

    Public Function GetConfig() As FileConfigBase Implements IControlConfig.GetConfig
        Try
            ' Creates a config when GetConfig is called before any load, so it returns an object
            ' rather than Nothing.
            If ConfigCom Is Nothing Then ConfigCom = New FileConfigCom
            If cboCom1.SelectedValue Is Nothing = False Then
                ' The key is turned into text and parsed back; a numeric string such as "2" parses
                ' to the enum member numbered 2.
                ConfigCom.COM1 = CType([Enum].Parse(GetType(FileConfigCom.EnumTSCom), CStr(cboCom1.SelectedValue)), FileConfigCom.EnumTSCom)
            End If

            If cboCom2.SelectedValue Is Nothing = False Then
                ConfigCom.COM2 = CType([Enum].Parse(GetType(FileConfigCom.EnumTSCom), CStr(cboCom2.SelectedValue)), FileConfigCom.EnumTSCom)
            End If

            If cboCom3.SelectedValue Is Nothing = False Then
                ConfigCom.COM3 = CType([Enum].Parse(GetType(FileConfigCom.EnumTSCom), CStr(cboCom3.SelectedValue)), FileConfigCom.EnumTSCom)
            End If

            If cboCom4.SelectedValue Is Nothing = False Then
                ConfigCom.COM4 = CType([Enum].Parse(GetType(FileConfigCom.EnumTSCom), CStr(cboCom4.SelectedValue)), FileConfigCom.EnumTSCom)
            End If

        Catch
        End Try
        ' Any parse error is swallowed, so the returned config keeps the ports assigned before the
        ' failure and old values for the rest.
        Return ConfigCom

    End Function

    Public Sub Init() Implements IControlConfig.Init
        ' Index 0 is the first visible row of each filtered view, which is AUCUN under the default
        ' filter.
        cboCom1.SelectedIndex = 0
        cboCom2.SelectedIndex = 0
        cboCom3.SelectedIndex = 0
        cboCom4.SelectedIndex = 0
        ' Exclue IPG par defaut
        If Me.cboCom3.DataSource Is Nothing = False Then
            CType(Me.cboCom3.DataSource, DataView).RowFilter = "key <> " & 4
        End If
    End Sub

    Public Function IsSaisieValide() As Boolean Implements IControlConfig.IsSaisieValide
        Return True
    End Function

    Protected Sub OnFirmwareClick(ByVal e As PortComEventArgs)
        ' Raised with this control as sender; when no handler is subscribed, nothing happens.
        RaiseEvent FirmwareClick(Me, e)
    End Sub

End Class
