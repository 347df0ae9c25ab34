' Edits the four serial-port uses (COM1 to COM4) held in a FileConfigCom through four combo boxes
' bound to a small key/value table of port uses. Load binds the lists and attaches one shared
' change handler. ChargeConfig pushes stored values into the combos with that handler detached,
' and GetConfig writes the selections back into the same FileConfigCom object. Setting ConfigParam
' instead applies defaults chosen by the hardware type. After changes, each Firmware button
' follows the LORDALIN-and-expert rule, SelectIPG hides the other ports' panels when a port uses
' IPG, and the Firmware click handler raises FirmwareClick with a port number.
Imports UserControls.UserControlBase
Imports FileConfig
Imports FileConfig.FileConfigBase
Imports FileConfig.FileConfigParam
Imports FileConfig.FileConfigCom
Imports System.ComponentModel


''' -----------------------------------------------------------------------------
''' Project	 : UserControlsMirozo
''' Class	 : ControlConfigCom
''' 
''' -----------------------------------------------------------------------------
''' <summary>
''' Gestion de la configuration des ports COM
''' </summary>
''' -----------------------------------------------------------------------------
Public Class ControlConfigCom
    Implements IControlConfig

#Region "Evènements"
    ''' <summary>
    ''' Subscribers receive the port number wrapped in PortComEventArgs; the event is raised only
    ''' through OnFirmwareClick.
    ''' </summary>
    Public Delegate Sub FirmwareHandler(ByVal sender As Object, ByVal e As PortComEventArgs)
    Public Event FirmwareClick As FirmwareHandler
#End Region

#Region "Property"
    <Browsable(False)> _
    Public ReadOnly Property Com1() As EnumTSCom
        Get
            ' SelectedValue is the Int32 from the bound table's key column, cast directly to the
            ' enum; with no selection, CType of Nothing gives the enum's zero value.
            Return CType(cboCom1.SelectedValue, EnumTSCom)
        End Get
    End Property
    <Browsable(False)> _
    Public ReadOnly Property Com2() As EnumTSCom
        Get
            Return CType(cboCom2.SelectedValue, EnumTSCom)
        End Get
    End Property
    <Browsable(False)> _
    Public ReadOnly Property Com3() As EnumTSCom
        Get
            Return CType(cboCom3.SelectedValue, EnumTSCom)
        End Get
    End Property
    <Browsable(False)> _
    Public ReadOnly Property Com4() As EnumTSCom
        Get
            Return CType(cboCom4.SelectedValue, EnumTSCom)
        End Get
    End Property

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Initialise ou retourne la configuration
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    <Browsable(False)> _
    Public Property ConfigCom() As FileConfigCom
        Get
            ' This is the same object that ChargeConfig stores and GetConfig fills; assigning it
            ' here does not update the combos.
            Return _configCom
        End Get
        Set(ByVal value As FileConfigCom)
            _configCom = value
        End Set
    End Property
    Private _configCom As FileConfigCom

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Retourne le message d'erreur
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    <Browsable(False)> _
    Public ReadOnly Property ErrorMessage() As String Implements IControlConfig.ErrorMessage
        Get
            Return _ErrorMessage
        End Get
    End Property
    ''' <summary>
    ''' Set only when ChargeConfig fails, and never cleared by a later successful load.
    ''' </summary>
    Private _ErrorMessage As String = ""

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Permet d'afficher les controles de maintenance en mode Expert
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    <Browsable(True), DefaultValue(False), Description("Affiche les controles de maintenance en mode Expert")> Public Property Expert() As Boolean Implements IControlConfig.Expert
        Get
            Return _modeExpert
        End Get
        Set(ByVal value As Boolean)
            _modeExpert = value
            ' A Firmware button is shown only when its port is set to LORDALIN and expert mode is
            ' on. The same rule is repeated in the change handler and in ChargeConfig.
            cmdCom1Firmware.Visible = If(Not (cboCom1.SelectedValue = EnumTSCom.LORDALIN) OrElse Not value, False, True)
            cmdCom2Firmware.Visible = If(Not (cboCom2.SelectedValue = EnumTSCom.LORDALIN) OrElse Not value, False, True)
            cmdCom3Firmware.Visible = If(Not (cboCom3.SelectedValue = EnumTSCom.LORDALIN) OrElse Not value, False, True)
            cmdCom4Firmware.Visible = If(Not (cboCom4.SelectedValue = EnumTSCom.LORDALIN) OrElse Not value, False, True)
        End Set
    End Property
    Private _modeExpert As Boolean = False

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Initialise les COM par défaut selon le matériel
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    <Browsable(False)> _
    Public Property ConfigParam() As FileConfigParam
        Get
            Return _configParam
        End Get
        Set(ByVal value As FileConfigParam)
            Me._configParam = value
            ' Each profile change first puts COM3's list back to excluding IPG, so an earlier
            ' DAP_IPG restriction does not linger; the guard skips this before Load has bound a
            ' DataView.
            If cboCom3.DataSource IsNot Nothing Then CType(cboCom3.DataSource, DataView).RowFilter = "key <> " & EnumTSCom.IPG
            ' With no parameters the defaults are the same as the final Else branch: LORDALIN on
            ' COM1 and AUCUN on the other three.
            If _configParam Is Nothing Then
                cboCom1.SelectedValue = CInt(EnumTSCom.LORDALIN)
                cboCom2.SelectedValue = CInt(EnumTSCom.AUCUN)
                cboCom3.SelectedValue = CInt(EnumTSCom.AUCUN)
                cboCom4.SelectedValue = CInt(EnumTSCom.AUCUN)
            ElseIf _configParam.Materiel = EnumMateriel.BORNE_MURALE OrElse _configParam.Materiel = EnumMateriel.TOURNIQUET Then
                cboCom1.SelectedValue = CInt(EnumTSCom.LORDALIN)
                cboCom2.SelectedValue = CInt(EnumTSCom.LASER)
                cboCom3.SelectedValue = CInt(EnumTSCom.AUCUN)
                cboCom4.SelectedValue = CInt(EnumTSCom.AUCUN)
            ElseIf _configParam.Materiel = EnumMateriel.B1000X_DROITE OrElse _configParam.Materiel = EnumMateriel.B1000X_GAUCHE Then
                cboCom1.SelectedValue = CInt(EnumTSCom.LORDALIN)
                cboCom2.SelectedValue = CInt(EnumTSCom.LASER)
                cboCom3.SelectedValue = CInt(EnumTSCom.IMPRIMANTE)
                cboCom4.SelectedValue = CInt(EnumTSCom.AUCUN)
            ElseIf _configParam.Materiel = EnumMateriel.DAPX Then
                cboCom1.SelectedValue = CInt(EnumTSCom.LORDALIN)
                cboCom2.SelectedValue = CInt(EnumTSCom.AUCUN)
                cboCom3.SelectedValue = CInt(EnumTSCom.AUCUN)
                cboCom4.SelectedValue = CInt(EnumTSCom.AUCUN)
            ElseIf _configParam.Materiel = EnumMateriel.DAP_IPG Then
                cboCom1.SelectedValue = CInt(EnumTSCom.AUCUN)
                cboCom2.SelectedValue = CInt(EnumTSCom.AUCUN)
                cboCom3.SelectedValue = CInt(EnumTSCom.IPG)
                cboCom4.SelectedValue = CInt(EnumTSCom.AUCUN)
                CType(cboCom3.DataSource, DataView).RowFilter = "key = " & EnumTSCom.IPG
            Else ' par defaut LORDALIN
                cboCom1.SelectedValue = CInt(EnumTSCom.LORDALIN)
                cboCom2.SelectedValue = CInt(EnumTSCom.AUCUN)
                cboCom3.SelectedValue = CInt(EnumTSCom.AUCUN)
                cboCom4.SelectedValue = CInt(EnumTSCom.AUCUN)
            End If
            ' Setting SelectedValue also fires the change handler once Load has attached it. This
            ' final call sets the panels from the final selections in either case.
            Me.SelectIPG()
        End Set
    End Property
    Private _configParam As FileConfigParam

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Retourne true si la config a ete modifiee 
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    <Browsable(False)> _
    Public ReadOnly Property IsModified() As Boolean Implements IControlConfig.IsModified
        Get
            If cboCom1.SelectedIndex <> _configCom.COM1 _
                OrElse cboCom2.SelectedIndex <> _configCom.COM2 _
                OrElse cboCom3.SelectedIndex <> _configCom.COM3 _
                OrElse cboCom4.SelectedIndex <> _configCom.COM4 Then
                Return True
            End If
            Return True
        End Get
    End Property
#End Region

#Region "Event Handles"

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Chargement du controle
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Private Sub ControlConfigCom_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Each combo gets its own DataView from a separately built table, so the row filter
        ' changed on COM3 never affects the other three lists.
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

        ' The shared handler is attached only after binding, so the selection changes caused by
        ' assigning DataSource do not run it.
        AddHandler cboCom1.SelectedValueChanged, AddressOf Me.cboCom_SelectedValueChanged
        AddHandler cboCom2.SelectedValueChanged, AddressOf Me.cboCom_SelectedValueChanged
        AddHandler cboCom3.SelectedValueChanged, AddressOf Me.cboCom_SelectedValueChanged
        AddHandler cboCom4.SelectedValueChanged, AddressOf Me.cboCom_SelectedValueChanged
    End Sub

    ''' <summary>
    ''' One handler serves all four combos. The sender is mapped to a port number, and only that
    ''' port's Firmware button is recomputed; any other number leaves every button as it was.
    ''' </summary>
    Private Sub cboCom_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim noCom As Int32 = ControlConfigLecteurLordalin.GetComControlLordalin(sender)
        If noCom = 1 Then
            cmdCom1Firmware.Visible = If(Not (cboCom1.SelectedValue = EnumTSCom.LORDALIN) OrElse Not _modeExpert, False, True)
        End If
        If noCom = 2 Then
            cmdCom2Firmware.Visible = If(Not (cboCom2.SelectedValue = EnumTSCom.LORDALIN) OrElse Not _modeExpert, False, True)
        End If
        If noCom = 3 Then
            cmdCom3Firmware.Visible = If(Not (cboCom3.SelectedValue = EnumTSCom.LORDALIN) OrElse Not _modeExpert, False, True)
        End If
        If noCom = 4 Then
            cmdCom4Firmware.Visible = If(Not (cboCom4.SelectedValue = EnumTSCom.LORDALIN) OrElse Not _modeExpert, False, True)
        End If
        ' Rechecked on every change, so choosing IPG on any port, or moving away from it, updates
        ' all four panels.
        SelectIPG()
    End Sub


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Chargement du firmware
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Private Sub cmdFirmware_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCom1Firmware.Click
        ' The port number comes from the same sender-to-port lookup as the change handler and is
        ' forwarded unchanged in the event arguments.
        Dim noCom As Int32 = ControlConfigLecteurLordalin.GetComControlLordalin(sender)
        OnFirmwareClick(New PortComEventArgs(noCom))
    End Sub
#End Region

#Region "Méthodes Privées"
    ''' <summary>
    ''' The first combo found holding IPG, checked from COM1 to COM4, wins; the other three panels
    ''' are hidden and that port's own panel is left as it was. For example, with IPG on COM3,
    ''' panels 1, 2 and 4 are hidden. Only when no combo holds IPG are all four panels shown again.
    ''' </summary>
    Private Sub SelectIPG()
        If Me.cboCom1.SelectedValue = EnumTSCom.IPG Then
            pnlCom2.Visible = False
            pnlCom3.Visible = False
            pnlCom4.Visible = False
        ElseIf Me.cboCom2.SelectedValue = EnumTSCom.IPG Then
            pnlCom1.Visible = False
            pnlCom3.Visible = False
            pnlCom4.Visible = False
        ElseIf Me.cboCom3.SelectedValue = EnumTSCom.IPG Then
            pnlCom1.Visible = False
            pnlCom2.Visible = False
            pnlCom4.Visible = False
        ElseIf Me.cboCom4.SelectedValue = EnumTSCom.IPG Then
            pnlCom1.Visible = False
            pnlCom2.Visible = False
            pnlCom3.Visible = False
        Else
            pnlCom2.Visible = True
            pnlCom1.Visible = True
            pnlCom3.Visible = True
            pnlCom4.Visible = True
        End If
    End Sub
    ' retourne un datasource pour le controle combobox en excluant IPG
    Private Function GetDataviewCOM(ByVal numCom As Integer) As DataView
        ' A new table is built on each call. Its keys are the values that the Com1 to Com4
        ' properties and GetConfig turn into EnumTSCom, and rows are added in key order with AUCUN
        ' first.
        Dim data As New DataTable("configCom")
        data.Columns.Add("key", GetType(Int32))
        data.Columns.Add("value", GetType(String))
        data.Rows.Add(0, "AUCUN")
        data.Rows.Add(1, "LASER RS232")
        data.Rows.Add(2, "SANS CONTACT LORDALIN")
        data.Rows.Add(3, "IMPRIMANTE TG2460x")
        data.Rows.Add(4, "IPG")
        data.Rows.Add(5, "LOG")
        ' IPG is hidden by default. Only the DAP_IPG profile or a stored COM3 value of IPG lifts
        ' this filter, and only on COM3.
        data.DefaultView.RowFilter = "key <> " & EnumTSCom.IPG
        Return data.DefaultView
    End Function
#End Region

#Region "Méthodes Public"
    Public Function ChargeConfig(ByVal config As FileConfig.FileConfigBase) As Boolean Implements IControlConfig.ChargeConfig
        ' Holds the name and value of the port being applied, so the error message can say which
        ' parameter failed.
        Dim param As String = ""
        Dim manager As FileConfigCom = config

        Try
            ' Detached so that setting each value below does not run the change handler before all
            ' four ports and the COM3 filter are in place.
            RemoveHandler cboCom1.SelectedValueChanged, AddressOf Me.cboCom_SelectedValueChanged
            RemoveHandler cboCom2.SelectedValueChanged, AddressOf Me.cboCom_SelectedValueChanged
            RemoveHandler cboCom3.SelectedValueChanged, AddressOf Me.cboCom_SelectedValueChanged
            RemoveHandler cboCom4.SelectedValueChanged, AddressOf Me.cboCom_SelectedValueChanged
            ' Resets all four ports to the first row and restores COM3's IPG exclusion before the
            ' stored values are applied.
            Init()

            param = "COM1=" & manager.COM1
            Me.cboCom1.SelectedValue = CInt(manager.COM1)
            Me.cmdCom1Firmware.Visible = If(Not (cboCom1.SelectedValue = EnumTSCom.LORDALIN) OrElse Not _modeExpert, False, True)
            ' The loaded value is kept on the combo's Tag alongside the selection.
            Me.cboCom1.Tag = manager.COM1

            param = "COM2=" & manager.COM2
            Me.cboCom2.SelectedValue = CInt(manager.COM2)
            Me.cmdCom2Firmware.Visible = If(Not (cboCom2.SelectedValue = EnumTSCom.LORDALIN) OrElse Not _modeExpert, False, True)
            Me.cboCom2.Tag = manager.COM2

            param = "COM3=" & manager.COM3
            ' The filter must change before SelectedValue is set, because while IPG is excluded no
            ' row in COM3's list has that key.
            If manager.COM3 = EnumTSCom.IPG Then
                CType(cboCom3.DataSource, DataView).RowFilter = "key = " & EnumTSCom.IPG
            End If
            Me.cboCom3.SelectedValue = CInt(manager.COM3)
            Me.cmdCom3Firmware.Visible = If(Not (cboCom3.SelectedValue = EnumTSCom.LORDALIN) OrElse Not _modeExpert, False, True)
            Me.cboCom3.Tag = manager.COM3

            param = "COM4=" & manager.COM4
            Me.cboCom4.SelectedValue = CInt(manager.COM4)
            Me.cmdCom4Firmware.Visible = If(Not (cboCom4.SelectedValue = EnumTSCom.LORDALIN) OrElse Not _modeExpert, False, True)
            Me.cboCom4.Tag = manager.COM4

            ' Stored only after all four ports have been applied, so a failure keeps the
            ' previously loaded configuration object.
            Me._configCom = manager
            SelectIPG()
            Return True
        Catch ex As Exception
            ' Example: if applying COM3 throws, the message names "COM3=" followed by the stored
            ' value, then a blank line and the exception text, and False is returned.
            _ErrorMessage = "Erreur de format de données sur le paramètre " & param & vbCrLf & vbCrLf & ex.Message
            Return False
        Finally
            ' Runs after success and after failure, so the handler is attached again whichever
            ' path was taken.
            AddHandler cboCom1.SelectedValueChanged, AddressOf Me.cboCom_SelectedValueChanged
            AddHandler cboCom2.SelectedValueChanged, AddressOf Me.cboCom_SelectedValueChanged
            AddHandler cboCom3.SelectedValueChanged, AddressOf Me.cboCom_SelectedValueChanged
            AddHandler cboCom4.SelectedValueChanged, AddressOf Me.cboCom_SelectedValueChanged
        End Try
    End Function
    Public Function GetConfig() As FileConfig.FileConfigBase Implements IControlConfig.GetConfig
        Try

            ' Without an earlier ChargeConfig, a new FileConfigCom is created and kept, so later
            ' calls fill the same object.
            If _configCom Is Nothing Then
                _configCom = New FileConfigCom
            End If

            If cboCom1.SelectedValue IsNot Nothing Then
                ' The Int32 key is converted to text and parsed back as the enum's numeric value.
                ' A null selection leaves that port's stored value untouched.
                _configCom.COM1 = [Enum].Parse(GetType(EnumTSCom), cboCom1.SelectedValue)
            End If
            If cboCom2.SelectedValue IsNot Nothing Then
                _configCom.COM2 = [Enum].Parse(GetType(EnumTSCom), cboCom2.SelectedValue)
            End If
            If cboCom3.SelectedValue IsNot Nothing Then
                _configCom.COM3 = [Enum].Parse(GetType(EnumTSCom), cboCom3.SelectedValue)
            End If
            If cboCom4.SelectedValue IsNot Nothing Then
                _configCom.COM4 = [Enum].Parse(GetType(EnumTSCom), cboCom4.SelectedValue)
            End If

        Catch
        End Try
        ' Any exception is swallowed, so the returned object can hold updated values for the ports
        ' before the failing one and older values after it.
        Return _configCom
    End Function

    Public Sub Init() Implements IControlConfig.Init
        ' Index 0 is the AUCUN row in every list, because rows are added in key order and the
        ' default filter removes only IPG.
        cboCom1.SelectedIndex = 0
        cboCom2.SelectedIndex = 0
        cboCom3.SelectedIndex = 0
        cboCom4.SelectedIndex = 0
        ' Clears any IPG-only restriction on COM3; the guard skips this before Load has bound a
        ' DataView.
        If cboCom3.DataSource IsNot Nothing Then CType(cboCom3.DataSource, DataView).RowFilter = "key <> " & EnumTSCom.IPG
    End Sub

    Public Function IsSaisieValide() As Boolean Implements IControlConfig.IsSaisieValide
        ' Makes no check, so every combination of port selections is accepted.
        Return True
    End Function
#End Region

#Region " OnClick "

    ''' <summary>
    ''' Protected so that a derived control can raise the event too. RaiseEvent does nothing when no
    ''' handler is subscribed.
    ''' </summary>
    Protected Sub OnFirmwareClick(ByVal e As PortComEventArgs)
        RaiseEvent FirmwareClick(Me, e)
    End Sub

#End Region

End Class
