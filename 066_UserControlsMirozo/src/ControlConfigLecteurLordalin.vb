' A Windows Forms user control that edits the configuration of one Lordalin badge reader on a COM
' port: protocol, buzzer and a list of up to six badge types, one row per panel in flpTypeBadges.
' ChargeConfig calls Init, fills the combo boxes from a FileConfigLordalin and adds rows as
' needed. GetConfig and the ConfigLecteurLordalin getter rebuild the reader object from the
' controls through GetConfigLecteurLordalin. Every badge row is a Panel whose child at index 0 is
' the type ComboBox. IsSaisieValide and AddConfigLecteur rely on that order. The reset and
' firmware buttons raise events that carry the port number.
Imports System.ComponentModel
Imports System.Xml.XPath
Imports System.Windows.Forms
Imports Materiel
Imports System.Resources


Public Class ControlConfigLecteurLordalin
    Implements IControlConfig

    Public Delegate Sub ResetHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub SendFirmwareLecteurHandler(ByVal sender As Object, ByVal e As System.EventArgs)

    Public Event ResetClick As ResetHandler
    Public Event SendFirmwareLecteurClick As SendFirmwareLecteurHandler

#Region "Propriétés"
    ''' <summary>
    ''' Display names of badge types are read from this resource set, keyed by the enum's numeric
    ''' value converted to text.
    ''' </summary>
    Dim rmTypeBadge As New Resources.ResourceManager("Materiel.TypeBadge", GetType(LecteurLordalin).Assembly)

    Private _configLecteur As New FileConfigLordalin(0)
    ''' <summary>
    ''' Reading this property has a side effect: it rebuilds the stored config's reader from the
    ''' current control values, so the object returned reflects the screen, not what was last
    ''' assigned.
    ''' </summary>
    <Browsable(False)> Public Property ConfigLecteurLordalin() As FileConfigLordalin
        Get
            _configLecteur.LecteurLordalin = GetConfigLecteurLordalin()
            Return _configLecteur
        End Get
        Set(ByVal value As FileConfigLordalin)
            _configLecteur = value
        End Set
    End Property

    Private _configLoaded As Boolean = False
    Public ReadOnly Property ConfigLoaded() As Boolean
        Get
            Return _configLoaded
        End Get
    End Property

    Private _ErrorMessage As String = ""
    Public ReadOnly Property ErrorMessage() As String Implements IControlConfig.ErrorMessage
        Get
            Return _ErrorMessage
        End Get
    End Property

    Private modeExpert As Boolean
    ''' <summary>
    ''' Enables only the reset button and the protocol selector; ChargeConfig also uses this flag to
    ''' enable or disable the whole control after loading.
    ''' </summary>
    <DefaultValue(False), Browsable(True), Description("Affiche les controles de maintenance en mode Expert")> _
    Public Property Expert() As Boolean Implements IControlConfig.Expert
        Get
            Return modeExpert
        End Get
        Set(ByVal value As Boolean)
            modeExpert = value
            cmdReset.Enabled = value
            lblProtocole.Enabled = value
            cboProtocole.Enabled = value
        End Set
    End Property

    Public Overrides Property ForeColor() As System.Drawing.Color
        Get
            Return MyBase.ForeColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            MyBase.ForeColor = value
            grpConfigLecteur.ForeColor = value
        End Set
    End Property

    Public ReadOnly Property IsModified() As Boolean Implements IControlConfig.IsModified
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Set by cboProtocole_SelectedIndexChanged; stays False while cboProtocole.Tag holds no
    ''' reference index.
    ''' </summary>
    Private isProtocoleChange As Boolean = False
    Public ReadOnly Property IsProtocoleChanged() As Boolean
        Get
            Return isProtocoleChange
        End Get
    End Property

    Private _numCom As Short = 1
    ''' <summary>
    ''' Setting the port also retitles the group box, so the title always matches the number sent
    ''' with the Reset and firmware events.
    ''' </summary>
    <Browsable(True), DefaultValue(1), Description("Numéro du port COM")> _
    Public Property NumCom() As Short
        Get
            Return _numCom
        End Get
        Set(ByVal value As Short)
            _numCom = value
            grpConfigLecteur.Text = Space(12) & "Lecteur Lordalin sur COM" & _numCom
        End Set
    End Property

    <Browsable(False)> _
    Public Property VersionFirmware() As String
        Get
            Return lblVersion.Text
        End Get
        Set(ByVal value As String)
            ' Values starting with "?" are shown unchanged, so the "???" placeholder from Init is
            ' not prefixed; "1.2" is displayed as "v1.2".
            lblVersion.Text = IIf(value.StartsWith("?"), value, "v" + value)
        End Set
    End Property

#End Region

    Private Sub controlLordalin_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Puts the combo box at child index 0 of the first row, matching what AddConfigLecteur
        ' does for new rows and what IsSaisieValide reads with Controls(0).
        pnlTypeBadge.Controls.SetChildIndex(cboBadge0, 0)

        cboProtocole.SelectedIndex = 0
        cboBuzzer.SelectedIndex = 0

        'charge dynamiquement la liste des types de badges
        SelectTypeBadge(cboBadge0)

    End Sub


    Private Sub cmdAddComLordalin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddTypeBadge.Click
        AddConfigLecteur()
    End Sub

    Private Sub cmdSupTypeBadge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The button sits in a row panel whose parent is flpTypeBadges, so this removes the whole
        ' row.
        CType(sender, Button).Parent.Parent.Controls.Remove(CType(sender, Button).Parent)
    End Sub

    Private Sub cboProtocole_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboProtocole.SelectedIndexChanged
        ' Tag is compared as the reference index; with Tag = 2 and index 3 the flag becomes True,
        ' and going back to 2 clears it.
        isProtocoleChange = If(cboProtocole.Tag IsNot Nothing AndAlso cboProtocole.SelectedIndex <> cboProtocole.Tag, True, False)
    End Sub

    Private Sub cmdReset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdReset.Click
        ' The event args carry the port number so the handler knows which reader to reset.
        OnResetClick(New PortComEventArgs(_numCom))
    End Sub

    Private Sub cmdEnvoyer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEnvoyer.Click
        OnSendFirmwareLecteurClick(New PortComEventArgs(_numCom))
    End Sub

    ''' <summary>
    ''' Appends a badge row cloned in size and layout from the first row, then preselects the first
    ''' badge type not already chosen in another row.
    ''' </summary>
    Private Sub AddConfigLecteur()

        ' The six-row cap matches the six passes in GetConfigLecteurLordalin.
        If flpTypeBadges.Controls.Count = 6 Then
            MessageBox.Show("Vous ne pouvez pas ajouter plus de 6 configurations par lecteur.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Try
            ' The first row is the template. GetControlLordalin, given the flow panel, searches
            ' only that first row.
            Dim pnlType As Panel = flpTypeBadges.Controls(0)
            Dim cboSource As ComboBox = GetControlLordalin(Of ComboBox)(flpTypeBadges)
            Dim cmdSource As Button = GetControlLordalin(Of Button)(flpTypeBadges, "cmdSupCom")

            Dim pnlTemp As New Panel
            pnlTemp.Size = pnlType.Size
            pnlTemp.Top = pnlType.Top + pnlType.Height
            pnlTemp.Margin = pnlType.Margin

            Dim cboTemp As New ComboBox
            pnlTemp.Controls.Add(cboTemp)
            ' The combo must be child 0 so other code can find it with Controls(0).
            pnlTemp.Controls.SetChildIndex(cboTemp, 0)
            cboTemp.Size = cboSource.Size
            cboTemp.Location = cboSource.Location
            cboTemp.DropDownStyle = ComboBoxStyle.DropDownList
            ' Drops the last character of the template name and appends the row count before
            ' adding: with one row, "cboBadge0" gives "cboBadge1". ChargeConfig looks rows up by
            ' this name.
            cboTemp.Name = cboSource.Name.Substring(0, cboSource.Name.Length - 1) & flpTypeBadges.Controls.Count

            Dim cmdTemp As New Button
            pnlTemp.Controls.Add(cmdTemp)
            cmdTemp.Size = cmdSource.Size
            cmdTemp.Location = cmdSource.Location
            cmdTemp.Text = cmdSource.Text
            cmdTemp.Image = My.Resources.supprimer
            cmdTemp.UseVisualStyleBackColor = True
            ' Each new row's delete button removes its own panel through this handler.
            AddHandler cmdTemp.Click, AddressOf cmdSupTypeBadge_Click

            flpTypeBadges.Controls.Add(pnlTemp)
            SelectTypeBadge(cboTemp)

            Dim listBadges As New Dictionary(Of Integer, String)
            Dim cboTypeBadge As ComboBox
            Dim lstSelected As New List(Of Integer)
            Dim CommandeTemp As KeyValuePair(Of Integer, String)

            ' Collects the type keys chosen in every other row, skipping the new combo by name so
            ' its default selection is not counted.
            For i As Integer = 0 To flpTypeBadges.Controls.Count - 1
                cboTypeBadge = GetControlLordalin(Of ComboBox)(flpTypeBadges.Controls(i))

                CommandeTemp = cboTypeBadge.SelectedItem

                If lstSelected.Contains(CommandeTemp.Key) = False AndAlso cboTemp.Name.Equals(cboTypeBadge.Name) = False Then
                    lstSelected.Add(CommandeTemp.Key)
                End If
            Next

            ' Walks the enum in declaration order. If rows use Mifare and the new combo would
            ' default to it, the next unused value other than Aucun is selected instead.
            For Each typeBadge As Materiel.ConfigBadge.TypeBadge In [Enum].GetValues(GetType(Materiel.ConfigBadge.TypeBadge))
                If typeBadge <> Materiel.ConfigBadge.TypeBadge.Aucun Then
                    If lstSelected.Contains(typeBadge) = False Then
                        cboTemp.SelectedValue = CInt(typeBadge)
                        Exit For
                    End If
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the first control in a row that is of type T or, when a name is given, whose name
    ''' starts with it; Nothing when the container is neither a Panel nor a FlowLayoutPanel or
    ''' nothing matches.
    ''' </summary>
    Private Function GetControlLordalin(Of T)(ByVal flpLordalin As Control, Optional ByVal name As String = "") As Control
        Dim ctrls As Control.ControlCollection = Nothing
        If TypeOf flpLordalin Is FlowLayoutPanel Then
            ctrls = DirectCast(flpLordalin.Controls(0), Panel).Controls
        ElseIf TypeOf flpLordalin Is Panel Then
            ctrls = flpLordalin.Controls
        Else
            Return Nothing
        End If
        For Each ctrl As Control In ctrls
            If TypeOf ctrl Is T OrElse (Not name.Equals(String.Empty) AndAlso ctrl.Name.StartsWith(name)) Then
                Return ctrl
            End If
        Next
        Return Nothing
    End Function

    Public Function GetConfig() As FileConfigBase Implements IControlConfig.GetConfig
        ' Recreates the config object if it was set to Nothing through the property, so the reader
        ' can always be attached.
        If _configLecteur Is Nothing Then _configLecteur = New FileConfigLordalin(1)
        _configLecteur.LecteurLordalin = GetConfigLecteurLordalin()
        Return _configLecteur
    End Function

    ''' <summary>
    ''' Builds a new reader object from the controls: the protocol and buzzer come from combo
    ''' indexes, and the badge configs come from the selected value of the first ComboBox in each
    ''' row.
    ''' </summary>
    Private Function GetConfigLecteurLordalin() As LecteurLordalin
        Dim lstConfigs As New List(Of ConfigBadge)
        Dim lstTypeBadges As New List(Of ConfigBadge.TypeBadge)

        ' A fresh reader replaces the previous one, so configs from earlier calls never
        ' accumulate.
        _configLecteur.LecteurLordalin = New LecteurLordalin(LecteurLordalin.EnumSousFonction.DefautConfig, _numCom)
        _configLecteur.LecteurLordalin.Protocole = cboProtocole.SelectedIndex
        _configLecteur.LecteurLordalin.TempsBuzzer = LecteurLordalin.GetTempsBuzzer(cboBuzzer.SelectedIndex)
        _configLecteur.LecteurLordalin.Buzzer = cboBuzzer.SelectedIndex

        For Each ctrl As Panel In flpTypeBadges.Controls
            For Each ctrlPanel As Control In ctrl.Controls
                If TypeOf ctrlPanel Is ComboBox Then
                    lstTypeBadges.Add(CType(CInt(DirectCast(ctrlPanel, ComboBox).SelectedValue), ConfigBadge.TypeBadge))
                    Exit For
                End If
            Next
        Next
        ' Each pass takes the highest-priority type still in the list and removes one occurrence.
        ' Rows HID, Mifare give [Mifare, HID] whatever the row order. A type chosen in two rows
        ' appears twice. Six passes cover the six-row maximum.
        For i As Integer = 0 To 5
            If lstTypeBadges.Contains(ConfigBadge.TypeBadge.Mifare) Then
                lstConfigs.Add(ConfigBadge.GetConfig(ConfigBadge.TypeBadge.Mifare))
                lstTypeBadges.Remove(ConfigBadge.TypeBadge.Mifare)
            ElseIf lstTypeBadges.Contains(ConfigBadge.TypeBadge.CLK16) Then
                lstConfigs.Add(ConfigBadge.GetConfig(ConfigBadge.TypeBadge.CLK16))
                lstTypeBadges.Remove(ConfigBadge.TypeBadge.CLK16)
            ElseIf lstTypeBadges.Contains(ConfigBadge.TypeBadge.CLK5) Then
                lstConfigs.Add(ConfigBadge.GetConfig(ConfigBadge.TypeBadge.CLK5))
                lstTypeBadges.Remove(ConfigBadge.TypeBadge.CLK5)
            ElseIf lstTypeBadges.Contains(ConfigBadge.TypeBadge.CLK9) Then
                lstConfigs.Add(ConfigBadge.GetConfig(ConfigBadge.TypeBadge.CLK9))
                lstTypeBadges.Remove(ConfigBadge.TypeBadge.CLK9)
            ElseIf lstTypeBadges.Contains(ConfigBadge.TypeBadge.IntelCt) Then
                lstConfigs.Add(ConfigBadge.GetConfig(ConfigBadge.TypeBadge.IntelCt))
                lstTypeBadges.Remove(ConfigBadge.TypeBadge.IntelCt)
            ElseIf lstTypeBadges.Contains(ConfigBadge.TypeBadge.Unitic) Then
                lstConfigs.Add(ConfigBadge.GetConfig(ConfigBadge.TypeBadge.Unitic))
                lstTypeBadges.Remove(ConfigBadge.TypeBadge.Unitic)
            ElseIf lstTypeBadges.Contains(ConfigBadge.TypeBadge.HID) Then
                lstConfigs.Add(ConfigBadge.GetConfig(ConfigBadge.TypeBadge.HID))
                lstTypeBadges.Remove(ConfigBadge.TypeBadge.HID)
            ElseIf lstTypeBadges.Contains(ConfigBadge.TypeBadge.CLK9) Then
                lstConfigs.Add(ConfigBadge.GetConfig(ConfigBadge.TypeBadge.CLK9))
                lstTypeBadges.Remove(ConfigBadge.TypeBadge.CLK9)
            End If
        Next

        _configLecteur.LecteurLordalin.ListConfigsBadge = lstConfigs

        Return _configLecteur.LecteurLordalin
    End Function

    Private Sub SelectTypeBadge(ByVal cbo As ComboBox)

        Dim listTypes As New Dictionary(Of Integer, String)
        Dim cpt As Integer = 1
        ' Enum values are read by position: position 0 is excluded because the loop starts at cpt
        ' = 1, and position 7 is skipped.
        Dim lastIndex As Integer = System.[Enum].GetValues(GetType(ConfigBadge.TypeBadge)).Length - 1
        Dim item As Integer

        Dim pnlType As Panel = cbo.Parent

        Dim flp As FlowLayoutPanel = cbo.Parent.Parent

        Dim lstSelected As New List(Of Integer)
        For i As Integer = cpt To lastIndex
            If i <> 7 Then
                item = [Enum].GetValues(GetType(ConfigBadge.TypeBadge)).GetValue(i)
                listTypes.Add(item, rmTypeBadge.GetString(item))
            End If
        Next

        ' Binding the dictionary makes each item a KeyValuePair, which AddConfigLecteur casts
        ' SelectedItem to. SelectedValue is the enum's integer value.
        cbo.DataSource = New BindingSource(listTypes, Nothing)
        cbo.DisplayMember = "Value"
        cbo.ValueMember = "Key"

    End Sub

    Protected Sub OnResetClick(ByVal e As PortComEventArgs)
        RaiseEvent ResetClick(Me, e)
    End Sub

    Protected Sub OnSendFirmwareLecteurClick(ByVal e As PortComEventArgs)
        RaiseEvent SendFirmwareLecteurClick(Me, e)
    End Sub

    ''' <summary>
    ''' Returns the first of the digits 1 to 4 found past the first character of the control name,
    ''' tested in that order: "ctl3" gives 3, "x12" gives 1, and a name with none of them gives 0.
    ''' </summary>
    Public Shared Function GetComControlLordalin(ByVal ctrl As Control) As Short
        If ctrl.Name.IndexOf("1") > 0 Then
            Return 1
        ElseIf ctrl.Name.IndexOf("2") > 0 Then
            Return 2
        ElseIf ctrl.Name.IndexOf("3") > 0 Then
            Return 3
        ElseIf ctrl.Name.IndexOf("4") > 0 Then
            Return 4
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Any failure, including a config that is not a FileConfigLordalin, is caught and reported as
    ''' False, and ConfigLoaded stays False.
    ''' </summary>
    Public Function ChargeConfig(ByVal config As FileConfigBase) As Boolean Implements IControlConfig.ChargeConfig
        Try
            Init()
            Dim cpt As Short = 0
            Dim configLordalin As FileConfigLordalin = DirectCast(config, FileConfigLordalin)

            cboProtocole.SelectedIndex = configLordalin.LecteurLordalin.Protocole
            cboBuzzer.SelectedIndex = configLordalin.LecteurLordalin.Buzzer

            For Each configCha As ConfigBadge In configLordalin.LecteurLordalin.ListConfigsBadge
                If configCha.BadgeType <> ConfigBadge.TypeBadge.Aucun Then
                    ' The first badge goes into the row kept by Init; each later badge first gets
                    ' a new row.
                    If cpt > 0 Then AddConfigLecteur()
                    Dim ctrlFlp As Panel = flpTypeBadges.Controls(flpTypeBadges.Controls.Count - 1)
                    ' Finds the combo by the name AddConfigLecteur built from the row count, so
                    ' cpt must equal the index of the row just added.
                    Dim cboLordalin As ComboBox = DirectCast(ctrlFlp.Controls("cboBadge" & cpt), ComboBox)

                    'charge la config
                    cboLordalin.SelectedValue = CInt(configCha.BadgeType)
                End If
                ' Incremented for every entry, including Aucun ones that add no row.
                cpt += 1
            Next

            _configLecteur = DirectCast(config, FileConfigLordalin)
            _configLoaded = True
            Visible = True
            ' Outside expert mode the whole control stays visible but read-only.
            Enabled = modeExpert
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the control to a single empty row with no selections and marks it as not loaded.
    ''' </summary>
    Public Sub Init() Implements IControlConfig.Init
        lblVersion.Text = "???"
        ' Removes rows from the end down to index 1, so the template row at index 0 is never
        ' removed.
        For i As Integer = flpTypeBadges.Controls.Count - 1 To 1 Step -1
            flpTypeBadges.Controls.RemoveAt(i)
        Next
        cboBadge0.SelectedIndex = -1
        cboBuzzer.SelectedIndex = -1
        cboProtocole.SelectedIndex = -1
        _configLoaded = False
    End Sub

    ''' <summary>
    ''' Compares each pair of rows once: with three rows it checks (0,1), (0,2) and (1,2). A
    ''' duplicate raises an exception carrying the message instead of returning False.
    ''' </summary>
    Public Function IsSaisieValide() As Boolean Implements IControlConfig.IsSaisieValide
        Dim cbo1, cbo2 As ComboBox
        Dim pnl1, pnl2 As Panel

        ' A hidden control holds no reader to validate, so it always passes.
        If Visible = False Then Return True

        For i As Integer = 0 To flpTypeBadges.Controls.Count - 1
            pnl1 = flpTypeBadges.Controls(i)
            cbo1 = pnl1.Controls(0)

            For ii As Integer = i + 1 To flpTypeBadges.Controls.Count - 1
                pnl2 = flpTypeBadges.Controls(ii)
                cbo2 = pnl2.Controls(0)

                If cbo1.SelectedValue = cbo2.SelectedValue Then
                    Throw New Exception("Il ne peut pas y avoir 2 configurations identiques sur le lecteur du COM" + _numCom.ToString)
                End If
            Next
        Next
        Return True
    End Function

End Class
