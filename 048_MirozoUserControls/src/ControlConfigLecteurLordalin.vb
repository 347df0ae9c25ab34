' A WinForms user control that edits one badge reader's settings: a protocol, a buzzer choice and
' up to six badge-type rows, each row a panel in flpTypeBadges holding a combo box and a delete
' button. ChargeConfig first clears the control through Init, then sets the combos and clones
' extra rows from the first panel through AddConfigLecteur. Reading ConfigLecteurLordalin or
' calling GetConfig rebuilds a new LecteurLordalin from the current selections and stores it in
' _configLecteur, so both return the form's state at the moment of the call. The reset and send
' buttons do no work here; they raise ResetClick and SendConfigLecteur with the port number for
' the host to act on. IsSaisieValide reports duplicate badge types by throwing.
Imports System.ComponentModel
Imports System.Resources
Imports Mirozo.Materiel
Imports Mirozo.Materiel.ConfigBadge
Imports Mirozo.Materiel.LecteurLordalin

Public Class ControlConfigLecteurLordalin
    Implements IControlConfig

#Region "EVENTS"
    Public Delegate Sub ResetHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub SendConfigLecteurHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    ''' <summary>
    ''' Both events are raised with a PortComEventArgs carrying the current _numCom, passed in the
    ''' EventArgs slot.
    ''' </summary>
    Public Event ResetClick As ResetHandler
    Public Event SendConfigLecteur As SendConfigLecteurHandler
#End Region

#Region "MEMBRES PRIVES"
    ''' <summary>
    ''' SelectTypeBadge reads display strings from this resource set, keyed by each enum value's
    ''' integer written as text.
    ''' </summary>
    Private rmTypeBadge As New ResourceManager("Mirozo.Materiel.TypeBadge", GetType(LecteurLordalin).Assembly)
    ''' <summary>
    ''' GetConfig replaces this with FileConfigLordalin(1) only when it has become Nothing.
    ''' </summary>
    Private _configLecteur As FileConfigLordalin = New FileConfigLordalin(0)
    ''' <summary>
    ''' Set True only at the end of a successful ChargeConfig and back to False by Init.
    ''' </summary>
    Private _configLoaded As Boolean = False
    Private _ErrorMessage As String = ""
    Private modeExpert As Boolean
    ''' <summary>
    ''' Stays False while cboProtocole.Tag is Nothing, since the handler needs a Tag to compare
    ''' against.
    ''' </summary>
    Private isProtocoleChange As Boolean = False
    Private _numCom As Short = 1
#End Region

#Region "PROPRIETES PUBLIQUES"

    ''' <summary>
    ''' Every read rebuilds LecteurLordalin from the controls, replacing the reader object held in
    ''' _configLecteur.
    ''' </summary>
    <Browsable(False)>
    Public Property ConfigLecteurLordalin() As FileConfigLordalin
        Get
            _configLecteur.LecteurLordalin = GetConfigLecteurLordalin()
            Return _configLecteur
        End Get
        Set(value As FileConfigLordalin)
            ' The getter reads _configLecteur without a Nothing check, while GetConfig recreates
            ' it first.
            _configLecteur = value
        End Set
    End Property

    Public ReadOnly Property ConfigLoaded() As Boolean
        Get
            Return _configLoaded
        End Get
    End Property

    Public ReadOnly Property ErrorMessage() As String Implements IControlConfig.ErrorMessage
        Get
            Return _ErrorMessage
        End Get
    End Property

    <Description("Affiche les controles de maintenance en mode Expert")>
    <DefaultValue(False)>
    <Browsable(True)>
    Public Property Expert() As Boolean Implements IControlConfig.Expert
        Set(value As Boolean)
            ' ChargeConfig also sets the whole control's Enabled from this flag, so outside Expert
            ' mode a loaded control is shown but can't be edited.
            modeExpert = value
            Me.cmdReset.Enabled = value
            Me.lblProtocole.Enabled = value
            Me.cboProtocole.Enabled = value
        End Set
        Get
            Return modeExpert
        End Get
    End Property

    Public Overrides Property ForeColor As Color
        Set(value As Color)
            MyBase.ForeColor = value
            grpConfigLecteur.ForeColor = value
        End Set
        Get
            Return MyBase.ForeColor
        End Get
    End Property

    Public ReadOnly Property IsModified As Boolean Implements IControlConfig.IsModified
        Get
            Return True
        End Get
    End Property

    Public ReadOnly Property IsProtocoleChanged() As Boolean
        Get
            Return isProtocoleChange
        End Get
    End Property

    <Description("Numéro du port COM")>
    <DefaultValue(1)>
    <Browsable(True)>
    Public Property NumCom() As Short
        Get
            Return _numCom
        End Get
        Set(value As Short)
            _numCom = value
            ' The 12 spaces leave room for the icon drawn over the caption. NumCom = 3 gives "
            ' Lecteur Lordalin sur COM3".
            grpConfigLecteur.Text = Space(12) + "Lecteur Lordalin sur COM" & _numCom
        End Set
    End Property

    <Browsable(False)>
    Public Property VersionFirmware As String
        Set(value As String)
            ' Text starting with "?", such as the "???" placeholder set by Init, passes through
            ' unchanged, while "2.1" becomes "v2.1". StartsWith is called on value, so it must not
            ' be Nothing.
            Me.lblVersion.Text = IIf(value.StartsWith("?") = True, value, "v" + value)
        End Set
        Get
            Return Me.lblVersion.Text
        End Get
    End Property

#End Region

#Region "GESTION CONTROLE LECTEUR LORDALIN"
    Private Sub controlLordalin_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Putting cboBadge0 first in its panel matters because IsSaisieValide reads Controls(0) of
        ' each row as its combo box.
        pnlTypeBadge.Controls.SetChildIndex(cboBadge0, 0)
        cboProtocole.SelectedIndex = 0
        cboBuzzer.SelectedIndex = 0
        ' Binds the first row's combo box; cloned rows are bound in AddConfigLecteur.
        SelectTypeBadge(cboBadge0)
    End Sub

    Private Sub cmdAddComLordalin_Click(sender As Object, e As EventArgs) Handles cmdAddTypeBadge.Click
        AddConfigLecteur()
    End Sub

    Private Sub cmdSupTypeBadge_Click(sender As Object, e As EventArgs)
        ' Removes the button's parent row panel from the flow panel that holds it; the remaining
        ' rows keep their names.
        CType(sender, Button).Parent.Parent.Controls.Remove(CType(sender, Button).Parent)
    End Sub

    Private Sub cboProtocole_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboProtocole.SelectedIndexChanged
        ' SelectedIndex is compared with the index held in Tag. With Tag 1, choosing 0 sets True
        ' and going back to 1 sets False.
        isProtocoleChange = (cboProtocole.Tag IsNot Nothing AndAlso cboProtocole.SelectedIndex <> cboProtocole.Tag)
    End Sub

    Private Sub cmdReset_Click(sender As Object, e As EventArgs) Handles cmdReset.Click
        OnResetClick(New PortComEventArgs(_numCom))
    End Sub

    Private Sub cmdEnvoyer_Click(sender As Object, e As EventArgs) Handles cmdEnvoyer.Click
        OnSendConfigLecteur(New PortComEventArgs(_numCom))
    End Sub

    Private Sub AddConfigLecteur()

        ' The cap of 6 rows matches the six passes in GetConfigLecteurLordalin and keeps row names
        ' to one digit.
        If Me.flpTypeBadges.Controls.Count = 6 Then
            MessageBox.Show("Vous ne pouvez pas ajouter plus de 6 configurations par lecteur.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        Try
            Dim pnlBadge As Panel
            Dim cboBadge As ComboBox
            Dim cmdSupBadge As Button

            ' Every new row copies the first row's panel, combo box and delete button for size,
            ' position and text.
            pnlBadge = CType(Me.flpTypeBadges.Controls(0), Panel)
            cboBadge = CType(GetControlLordalin(Of ComboBox)(Me.flpTypeBadges, ""), ComboBox)
            ' GetControlLordalin returns the first Button in the first row, or the first control
            ' whose name starts with cmdSupCom.
            cmdSupBadge = CType(GetControlLordalin(Of Button)(Me.flpTypeBadges, "cmdSupCom"), Button)

            Dim pnlBadgeNew As New Panel
            pnlBadgeNew.Size = pnlBadge.Size
            pnlBadgeNew.Top = pnlBadge.Top + pnlBadge.Height
            pnlBadgeNew.Margin = pnlBadge.Margin

            Dim cboBadgeNew As New ComboBox
            pnlBadgeNew.Controls.Add(cboBadgeNew)
            ' The combo box must stay first in its panel, for the same Controls(0) read in
            ' IsSaisieValide.
            pnlBadgeNew.Controls.SetChildIndex(cboBadgeNew, 0)
            cboBadgeNew.Size = cboBadge.Size
            cboBadgeNew.Location = cboBadge.Location
            cboBadgeNew.DropDownStyle = ComboBoxStyle.DropDownList
            ' The name's last digit is replaced by the row count before this row is added. A
            ' template named cboBadge0 with one row present gives cboBadge1, which is the name
            ' ChargeConfig looks up as "cboBadge" & cpt.
            cboBadgeNew.Name = cboBadge.Name.Substring(0, cboBadge.Name.Length - 1) & Me.flpTypeBadges.Controls.Count
            Dim cmdSupBadgeNew As New Button

            pnlBadgeNew.Controls.Add(cmdSupBadgeNew)
            cmdSupBadgeNew.Size = cmdSupBadge.Size
            cmdSupBadgeNew.Location = cmdSupBadge.Location
            cmdSupBadgeNew.Text = cmdSupBadge.Text
            cmdSupBadgeNew.Image = My.Resources.supprimer
            cmdSupBadgeNew.UseVisualStyleBackColor = True
            ' Cloned delete buttons are wired here, so clicking one removes its own row.
            AddHandler cmdSupBadgeNew.Click, AddressOf cmdSupTypeBadge_Click
            Me.flpTypeBadges.Controls.Add(pnlBadgeNew)

            SelectTypeBadge(cboBadgeNew)

            Dim listeItems As New Dictionary(Of Integer, String)
            Dim itemSelected As KeyValuePair(Of Integer, String)
            Dim typeBadgeSelecteds As New List(Of Integer)

            ' Collects each distinct type key chosen in the other rows, skipping the new row by
            ' name. SelectedItem casts to KeyValuePair because the binding wraps a Dictionary.
            For index = 0 To Me.flpTypeBadges.Controls.Count - 1
                cboBadge = CType(GetControlLordalin(Of ComboBox)(Me.flpTypeBadges.Controls(index), ""), ComboBox)
                itemSelected = CType(cboBadge.SelectedItem, KeyValuePair(Of Integer, String))
                If typeBadgeSelecteds.Contains(itemSelected.Key) = False AndAlso cboBadgeNew.Name.Equals(cboBadge.Name) = False Then
                    typeBadgeSelecteds.Add(itemSelected.Key)
                End If
            Next

            ' Defaults the new row to the first type not used yet, skipping INCONNU. If every type is
            ' used, the row keeps the binding's first item.
            For Each enumType As Mirozo.Materiel.ConfigBadge.TypeBadge In System.Enum.GetValues(GetType(Mirozo.Materiel.ConfigBadge.TypeBadge))
                If enumType <> Mirozo.Materiel.ConfigBadge.TypeBadge.INCONNU AndAlso typeBadgeSelecteds.Contains(enumType) = False Then
                    cboBadgeNew.SelectedValue = CInt(enumType)
                    Exit For
                End If
            Next


        Catch ex As Exception
            ' Any failure is shown to the user; a panel already added at that point stays in the
            ' list.
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' A FlowLayoutPanel is searched only through its first row panel, a Panel through its own
    ''' children, and any other control gives Nothing. The first child that is of type T wins, or
    ''' that has a name starting with name when name is not empty.
    ''' </summary>
    Private Function GetControlLordalin(Of T)(ByVal flpLordalin As Control, Optional ByVal name As String = "") As Control
        Dim ctrlColl As Control.ControlCollection = Nothing

        If TypeOf flpLordalin Is FlowLayoutPanel Then
            ctrlColl = CType(flpLordalin.Controls(0), Panel).Controls
        ElseIf TypeOf flpLordalin Is Panel Then
            ctrlColl = flpLordalin.Controls
        Else
            Return Nothing
        End If

        For Each ctrl As Control In ctrlColl
            If TypeOf ctrl Is T OrElse (name.Equals(String.Empty) = False AndAlso ctrl.Name.StartsWith(name)) Then
                Return ctrl
            End If
        Next

        Return Nothing

    End Function

    ''' <summary>
    ''' Returns the same object that the ConfigLecteurLordalin getter returns, after the same
    ''' rebuild.
    ''' </summary>
    Public Function GetConfig() As FileConfigBase Implements IControlConfig.GetConfig
        If Me._configLecteur Is Nothing Then
            Me._configLecteur = New FileConfigLordalin(1)
        End If
        Me._configLecteur.LecteurLordalin = Me.GetConfigLecteurLordalin
        Return Me._configLecteur
    End Function

    Private Function GetConfigLecteurLordalin() As LecteurLordalin

        Dim listConfigBadge As New List(Of ConfigBadge)
        Dim listTypeBadgeConfigured As New List(Of TypeBadge)

        ' A fresh reader replaces the old one on each call, so any badge list already held is
        ' dropped. After Init with nothing chosen, Protocole and Buzzer get -1.
        Me._configLecteur.LecteurLordalin = New LecteurLordalin(EnumSousFonction.ECRITURE_PARAM, _numCom)
        Me._configLecteur.LecteurLordalin.Protocole = cboProtocole.SelectedIndex
        Me._configLecteur.LecteurLordalin.TempsBuzzer = GetTempsBuzzer(cboBuzzer.SelectedIndex)
        Me._configLecteur.LecteurLordalin.Buzzer = cboBuzzer.SelectedIndex

        ' Takes the SelectedValue of the first combo box in each row, in row order, before the
        ' fixed chain below reorders them.
        For Each pnlBadge As Panel In Me.flpTypeBadges.Controls
            For Each ctrlBadge As Control In pnlBadge.Controls
                If TypeOf ctrlBadge Is ComboBox Then
                    listTypeBadgeConfigured.Add(CType(CType(ctrlBadge, ComboBox).SelectedValue, TypeBadge))
                    Exit For
                End If
            Next
        Next

        ' Output order follows this fixed chain, not row order. Rows AUTRE_CSN then VELRELIA give VELRELIA then
        ' AUTRE_CSN. Remove drops one occurrence per pass. Types outside the chain never reach the
        ' list.
        For index = 0 To 5
            If listTypeBadgeConfigured.Contains(TypeBadge.VELRELIA) Then
                listConfigBadge.Add(ConfigBadge.GetConfig(TypeBadge.VELRELIA))
                listTypeBadgeConfigured.Remove(TypeBadge.VELRELIA)

            ElseIf listTypeBadgeConfigured.Contains(TypeBadge.OCCITANIE) Then
                listConfigBadge.Add(ConfigBadge.GetConfig(TypeBadge.OCCITANIE))
                listTypeBadgeConfigured.Remove(TypeBadge.OCCITANIE)

            ElseIf listTypeBadgeConfigured.Contains(TypeBadge.GRAND_EST) Then
                listConfigBadge.Add(ConfigBadge.GetConfig(TypeBadge.GRAND_EST))
                listTypeBadgeConfigured.Remove(TypeBadge.GRAND_EST)

            ElseIf listTypeBadgeConfigured.Contains(TypeBadge.AURA) Then
                listConfigBadge.Add(ConfigBadge.GetConfig(TypeBadge.AURA))
                listTypeBadgeConfigured.Remove(TypeBadge.AURA)

            ElseIf listTypeBadgeConfigured.Contains(TypeBadge.MIFARE) Then
                listConfigBadge.Add(ConfigBadge.GetConfig(TypeBadge.MIFARE))
                listTypeBadgeConfigured.Remove(TypeBadge.MIFARE)

            ElseIf listTypeBadgeConfigured.Contains(TypeBadge.KORRIGO) Then
                listConfigBadge.Add(ConfigBadge.GetConfig(TypeBadge.KORRIGO))
                listTypeBadgeConfigured.Remove(TypeBadge.KORRIGO)

            ElseIf listTypeBadgeConfigured.Contains(TypeBadge.AUTRE_CSN) Then
                listConfigBadge.Add(ConfigBadge.GetConfig(TypeBadge.AUTRE_CSN))
                listTypeBadgeConfigured.Remove(TypeBadge.AUTRE_CSN)

            ElseIf listTypeBadgeConfigured.Contains(TypeBadge.AURA) Then
                listConfigBadge.Add(ConfigBadge.GetConfig(TypeBadge.AURA))
                listTypeBadgeConfigured.Remove(TypeBadge.AURA)

            End If
        Next

        ' ListConfigsBadge is empty when no row holds a type in the chain.
        Me._configLecteur.LecteurLordalin.ListConfigsBadge = listConfigBadge
        Return Me._configLecteur.LecteurLordalin

    End Function

    ''' <summary>
    ''' Builds the list from enum positions 1 to Length-1, leaving out positions 0 and 7. Each key
    ''' is the enum's integer value and each text is its resource string.
    ''' </summary>
    Private Sub SelectTypeBadge(ByVal cbo As ComboBox)
        Dim lst As New Dictionary(Of Integer, String)
        Dim pnlBadge As Panel = cbo.Parent
        Dim flpBadge As FlowLayoutPanel = cbo.Parent.Parent
        Dim listeTypeBadgesSelected As New List(Of Integer)

        For index = 1 To System.Enum.GetValues(GetType(Mirozo.Materiel.ConfigBadge.TypeBadge)).Length - 1
            If index <> 7 Then
                Dim val As Integer = CInt(System.Enum.GetValues(GetType(Mirozo.Materiel.ConfigBadge.TypeBadge)).GetValue(index))
                lst.Add(val, rmTypeBadge.GetString(CStr(val)))
            End If
        Next

        ' Each call makes its own Dictionary and BindingSource, so rows do not share one current
        ' item. ValueMember Key makes SelectedValue the integer that GetConfigLecteurLordalin
        ' casts to TypeBadge and ChargeConfig sets through CInt.
        cbo.DataSource = New BindingSource(lst, Nothing)
        cbo.DisplayMember = "Value"
        cbo.ValueMember = "Key"

    End Sub

    Protected Sub OnResetClick(ByVal e As PortComEventArgs)
        RaiseEvent ResetClick(Me, e)
    End Sub

    Protected Sub OnSendConfigLecteur(ByVal e As PortComEventArgs)
        RaiseEvent SendConfigLecteur(Me, e)
    End Sub

    Public Shared Function GetComControlLordalin(ByVal ctrl As Control) As Short
        ' Checks the digits 1 to 4 in that order, counting a digit only past the first character.
        ' "cbo12" gives 1, "x3" gives 3 and a name with none of them gives 0.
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
    ''' Any exception, including the cast when config is not a FileConfigLordalin, returns False.
    ''' The control is left as far as loading got.
    ''' </summary>
    Public Function ChargeConfig(config As FileConfigBase) As Boolean Implements IControlConfig.ChargeConfig
        Try
            Me.Init()

            Dim cpt As Short = 0
            Dim fileLordalin As FileConfigLordalin = CType(config, FileConfigLordalin)

            ' An index outside a combo's range throws, which ends in the Catch and returns False.
            Me.cboProtocole.SelectedIndex = fileLordalin.LecteurLordalin.Protocole
            Me.cboBuzzer.SelectedIndex = fileLordalin.LecteurLordalin.Buzzer

            ' The first badge uses the existing row; each later one that is not INCONNU clones a
            ' row first. cpt counts every entry, INCONNU included. For [MIFARE, KORRIGO], MIFARE
            ' goes to cboBadge0, then a row named cboBadge1 is added and gets KORRIGO.
            For Each cfgBadge As ConfigBadge In fileLordalin.LecteurLordalin.ListConfigsBadge
                If cfgBadge.BadgeType <> TypeBadge.INCONNU Then
                    If cpt > 0 Then
                        AddConfigLecteur()
                    End If
                    ' Always writes into the newest row, looked up by name; if no control has that
                    ' name the cast result is Nothing and the assignment throws into the Catch.
                    CType(CType(flpTypeBadges.Controls(Me.flpTypeBadges.Controls.Count - 1), Panel).Controls("cboBadge" & cpt), ComboBox).SelectedValue = CInt(cfgBadge.BadgeType)
                End If
                cpt += 1
            Next
            _configLecteur = fileLordalin
            _configLoaded = True
            ' The control is shown once loaded, but can only be edited in Expert mode.
            Visible = True
            Enabled = modeExpert
            ChargeConfig = True

        Catch ex As Exception
            ChargeConfig = False
        End Try
    End Function

    Public Sub Init() Implements IControlConfig.Init
        Me.lblVersion.Text = "???"
        ' Removes every row except the first, working from the end so that the indices still to be
        ' removed stay valid.
        For cpt = Me.flpTypeBadges.Controls.Count - 1 To 1 Step -1
            Me.flpTypeBadges.Controls().RemoveAt(cpt)
        Next
        Me.cboBadge0.SelectedIndex = -1
        Me.cboBuzzer.SelectedIndex = -1
        Me.cboProtocole.SelectedIndex = -1
        _configLoaded = False
    End Sub

    Public Function IsSaisieValide() As Boolean Implements IControlConfig.IsSaisieValide

        ' A hidden control is never checked, and the function never returns False: a duplicate
        ' badge type throws with a message naming the COM port.
        If Visible = True Then
            For cpt As Integer = 0 To Me.flpTypeBadges.Controls.Count - 1
                Dim cboType As ComboBox = CType(CType(Me.flpTypeBadges.Controls(cpt), Panel).Controls(0), ComboBox)
                ' Compares each row's type with every later row's, so rows with the same type in
                ' positions 0 and 2 are caught as well as neighbouring rows.
                For cpt2 As Integer = cpt + 1 To Me.flpTypeBadges.Controls.Count - 1
                    Dim cboType2 As ComboBox = CType(CType(Me.flpTypeBadges.Controls(cpt2), Panel).Controls(0), ComboBox)
                    If cboType.SelectedValue = cboType2.SelectedValue Then
                        Throw New Exception("Il ne peut pas y avoir 2 configurations identiques sur le lecteur du COM" & _numCom)
                    End If
                Next
            Next
        End If

        Return True

    End Function

#End Region

End Class
