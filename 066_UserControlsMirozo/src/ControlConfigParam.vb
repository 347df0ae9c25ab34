' Edits one FileConfigParam through a Windows Forms user control: cascading combos for
' application, materiel and materiel type, an A/B relay choice with a tempo for each output (Com1
' to Com4, Bp1, Bp2), and checkboxes plus a luminosity value. A caller first calls ChargeConfig,
' which runs Init to reset and rebind the combos, copies the object into the controls and keeps a
' reference to it in _configParam. GetConfig later writes the control values back into that same
' object, and IsModified compares the controls against it. Changing the application or materiel
' rebuilds the dependent lists through SelectItemCombo, and changing the type resets the tempos.
' Because of that, the handlers are detached while the code fills the controls. Every handled
' combo change raises SelectedFonctionnement.
Imports System.ComponentModel
Imports System.Resources

''' <summary>
''' Classe de gestion du paramétrage coupé dans la configuration
''' </summary>
Public Class ControlConfigParam
    Inherits UserControl
    Implements IControlConfig

    ''' <summary>
    ''' Délégué de l'évènement de changement de sélection
    ''' </summary>
    Public Delegate Sub SelectedFonctionnementHandler(ByVal sender As Object, ByVal e As System.EventArgs)

    ''' <summary>
    ''' Evènement de changement de sélection
    ''' </summary>
    Public Event SelectedFonctionnement As SelectedFonctionnementHandler
    ''' <summary>
    ''' The combos are bound to Dictionary(Of Integer, String) through a BindingSource, so each
    ''' SelectedItem is a KeyValuePair and its Key is the numeric application code.
    ''' </summary>
    ReadOnly Property Appli() As KeyValuePair(Of Integer, String)
        Get
            Return CType(cboAppli.SelectedItem, KeyValuePair(Of Integer, String))
        End Get
    End Property

    ''' <summary>
    ''' Display texts are looked up by the numeric enum value as text: CStr on an enum or Integer
    ''' gives its underlying number, so AUCUN is looked up under its number string.
    ''' </summary>
    Private rmMateriel As New ResourceManager("UserControlsMirozo.EnumMateriel", GetType(ControlConfigParam).Assembly)
    Private rmTypeMateriel As New ResourceManager("UserControlsMirozo.EnumTypeMateriel", GetType(ControlConfigParam).Assembly)

    ''' <summary>
    ''' Set by ChargeConfig only when it succeeds and set to Nothing when it fails. GetConfig writes
    ''' into this same instance, so the object the caller loaded is changed in place.
    ''' </summary>
    Private _configParam As FileConfigParam
#Region "Implementation de IControlConfig"
    ''' <summary>
    ''' Données à représenter
    ''' </summary>
    <Browsable(False)> _
    Public Property ConfigParam() As FileConfigParam
        Get
            Return _configParam
        End Get
        Set(ByVal value As FileConfigParam)
            _configParam = value
        End Set
    End Property
    ''' <summary>
    ''' Filled only by the Catch of ChargeConfig. It names the last parameter being applied,
    ''' followed by the exception text.
    ''' </summary>
    Private _errorMessage As String = ""
    ''' <summary>
    ''' Récupération du message d'erreur si la récupération des données a échoué
    ''' </summary>
    ReadOnly Property ErrorMessage() As String Implements IControlConfig.ErrorMessage
        Get
            Return _errorMessage
        End Get
    End Property
    Private modeExpert As Boolean = False
    ''' <summary>
    ''' Flag d'affiation des données en mode expert
    ''' </summary>
    <DefaultValue(False), Browsable(True), Description("Affiche les controles de maintenance en mode Expert")> _
    Public Property Expert() As Boolean Implements IControlConfig.Expert
        Get
            Return modeExpert
        End Get
        Set(ByVal value As Boolean)
            modeExpert = value
        End Set
    End Property
    ''' <summary>
    ''' Stops at the first control that differs from _configParam, so it needs a successful
    ''' ChargeConfig first, because _configParam must not be Nothing. Each tempo is compared with
    ''' the A or B tempo, chosen by the relay letter stored in the config. Example: Com1RelaiAcces
    ''' "B" with TempoCom1RelaiBAcces 3000 means numCom1TempoRelai is compared with 3000, whatever
    ''' letter the combo now shows.
    ''' </summary>
    Public ReadOnly Property IsModified() As Boolean Implements IControlConfig.IsModified
        Get
            'Renvoi True si données modifiées par rapport au chargement
            Dim valAppli As KeyValuePair(Of Integer, String) = CType(cboAppli.SelectedItem, KeyValuePair(Of Integer, String))
            If valAppli.Key <> CInt(_configParam.Appli) Then
                Return True
            End If

            Dim valMat As KeyValuePair(Of Integer, String) = CType(cboMateriel.SelectedItem, KeyValuePair(Of Integer, String))
            ' The Integer key is compared with the enum through the enum's numeric value.
            If valMat.Key <> CType(_configParam.Materiel, FileConfigParam.EnumMateriel) Then
                Return True
            End If

            Dim valTypeMat As KeyValuePair(Of Integer, String) = CType(cboTypeMateriel.SelectedItem, KeyValuePair(Of Integer, String))
            If valTypeMat.Key <> CType(_configParam.TypeMateriel, FileConfigParam.EnumTypeMateriel) Then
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
            '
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

            '
            If chkBuzzer.Checked <> _configParam.Buzzer Then
                Return True
            End If
            If chkBatterie.Checked <> _configParam.Batterie Then
                Return True
            End If

            'numLuminosite
            If numLuminosite.Value <> _configParam.BandeauLuminosite Then
                Return True
            End If
            Return True
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Both materiel combos get a single entry with key 0 and the type combo is set to it. The
    ''' SelectedItem casts in the handlers then always find a KeyValuePair before any configuration
    ''' is loaded.
    ''' </summary>
    Private Sub ControlConfigParam_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cboAppli.Items.Clear()
        RempliComboAppli()

        Dim valeurs As New Dictionary(Of Integer, String)
        valeurs.Add(0, rmMateriel.GetString(CStr(FileConfigParam.EnumMateriel.AUCUN)))
        cboMateriel.DataSource = New BindingSource(valeurs, Nothing)
        cboMateriel.DisplayMember = "Value"
        cboMateriel.ValueMember = "Key"
        cboMateriel.SelectedIndex = 0

        Dim valType As New Dictionary(Of Integer, String)
        valType.Add(0, rmTypeMateriel.GetString(CStr(FileConfigParam.EnumTypeMateriel.AUCUN)))
        cboTypeMateriel.DataSource = New BindingSource(valType, Nothing)
        cboTypeMateriel.DisplayMember = "Value"
        cboTypeMateriel.ValueMember = "Key"
        cboTypeMateriel.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' Shared by the application and materiel combos. Tab visibility is computed from the type
    ''' selection as it stands before SelectItemCombo rebinds the type list. The event is raised
    ''' only after the dependent lists are rebuilt.
    ''' </summary>
    Private Sub cboAppliMateriel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboAppli.SelectedIndexChanged, cboMateriel.SelectedIndexChanged
        Dim tabRelais As Infragistics.Win.UltraWinTabControl.UltraTab = tabMain.Tabs("TabRelais")
        Dim val As KeyValuePair(Of Integer, String) = CType(cboAppli.SelectedItem, KeyValuePair(Of Integer, String))
        Dim valMat As KeyValuePair(Of Integer, String) = CType(cboTypeMateriel.SelectedItem, KeyValuePair(Of Integer, String))
        ' The relay tab is shown when the application is ACCES_MATERIEL or the type is
        ' TQ_SANS_RETOUR; otherwise it is hidden.
        tabRelais.Visible = (val.Key = FileConfigParam.EnumAppli.ACCES_MATERIEL OrElse valMat.Key = FileConfigParam.EnumTypeMateriel.TQ_SANS_RETOUR)
        SelectItemCombo(CType(sender, ComboBox))

        OnSelectedFonctionnement(e)
    End Sub
    ''' <summary>
    ''' A user change of type overwrites all six tempos with the default for that type. ChargeConfig
    ''' detaches this handler so the loaded tempos survive.
    ''' </summary>
    Private Sub cboTypeMateriel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboTypeMateriel.SelectedIndexChanged
        SelectTempoRelais(True)

        OnSelectedFonctionnement(e)
    End Sub
    ''' <summary>
    ''' With ChangeValue False, as called from ChargeConfig, only visibility is refreshed: the info
    ''' label stays hidden and the tempos keep their values. With True, the tempos are set to 300
    ''' for TQ_SANS_RETOUR and to 3000 for any other type.
    ''' </summary>
    Private Sub SelectTempoRelais(ByVal ChangeValue As Boolean)
        Dim tabRelais As Infragistics.Win.UltraWinTabControl.UltraTab = tabMain.Tabs("TabRelais")
        Dim val As KeyValuePair(Of Integer, String) = CType(cboAppli.SelectedItem, KeyValuePair(Of Integer, String))
        Dim valMat As KeyValuePair(Of Integer, String) = CType(cboTypeMateriel.SelectedItem, KeyValuePair(Of Integer, String))
        tabRelais.Visible = (val.Key = FileConfigParam.EnumAppli.ACCES_MATERIEL OrElse valMat.Key = FileConfigParam.EnumTypeMateriel.TQ_SANS_RETOUR)
        '
        lblInfoTQSansRetour.Visible = (ChangeValue AndAlso (CType(cboTypeMateriel.SelectedItem, KeyValuePair(Of Integer, String)).Key = FileConfigParam.EnumTypeMateriel.TQ_SANS_RETOUR))
        '
        If ChangeValue Then
            If CType(cboTypeMateriel.SelectedItem, KeyValuePair(Of Integer, String)).Key = FileConfigParam.EnumTypeMateriel.TQ_SANS_RETOUR Then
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
    ''' <summary>
    ''' Rebuilds the materiel and type lists from the selected application. AUCUN or ACCES_MATERIEL
    ''' leave a single key-0 entry in both lists. RESERVATION gives the single materiel key 1 and a
    ''' key-0 type. SELF fills the full lists as described below. Any other application key leaves
    ''' both lists unchanged. Luminosity is then set to 30 for SELF with materiel key 5 and to 100
    ''' otherwise, which replaces any value loaded before.
    ''' </summary>
    Private Sub SelectItemCombo(ByVal sender As ComboBox)
        Dim valeurs As New Dictionary(Of Integer, String)
        Dim cle_Materiel As Integer = CType(cboMateriel.SelectedItem, KeyValuePair(Of Integer, String)).Key
        Dim cle_Appli As Integer = CType(cboAppli.SelectedItem, KeyValuePair(Of Integer, String)).Key
        Console.WriteLine(cle_Materiel & " " & cle_Appli)
        If cle_Appli = CByte(FileConfigParam.EnumAppli.ACCES_MATERIEL) OrElse cle_Appli = CByte(FileConfigParam.EnumAppli.AUCUN) Then
            valeurs.Add(0, rmTypeMateriel.GetString(CStr(FileConfigParam.EnumTypeMateriel.AUCUN)))
            cboMateriel.DataSource = New BindingSource(valeurs, Nothing)
            cboMateriel.DisplayMember = "Value"
            cboMateriel.ValueMember = "Key"
            valeurs = New Dictionary(Of Integer, String)
            valeurs.Add(0, rmTypeMateriel.GetString(CStr(FileConfigParam.EnumTypeMateriel.AUCUN)))
            cboTypeMateriel.DataSource = New BindingSource(valeurs, Nothing)
            cboTypeMateriel.DisplayMember = "Value"
            cboTypeMateriel.ValueMember = "Key"

        ElseIf cle_Appli = CByte(FileConfigParam.EnumAppli.RESERVATION) Then
            valeurs.Add(1, "Borne murale")
            cboMateriel.DataSource = New BindingSource(valeurs, Nothing)
            cboMateriel.DisplayMember = "Value"
            cboMateriel.ValueMember = "Key"
            valeurs = New Dictionary(Of Integer, String)
            valeurs.Add(0, rmTypeMateriel.GetString(CStr(FileConfigParam.EnumTypeMateriel.AUCUN)))
            cboTypeMateriel.DataSource = New BindingSource(valeurs, Nothing)
            cboTypeMateriel.DisplayMember = "Value"
            cboTypeMateriel.ValueMember = "Key"

        ElseIf cle_Appli = CByte(FileConfigParam.EnumAppli.SELF) Then
            ' One item means the materiel combo still holds its placeholder, so the full list is
            ' loaded only then. A later change of the materiel combo therefore keeps the user's
            ' choice. Example: Aucune → Self finds one item and loads every materiel value above
            ' 0.
            If cboMateriel.Items.Count = 1 Then RempliComboMateriel()
            ' The complement panel is hidden only for materiel key 6.
            pnlComplement.Visible = (cle_Materiel <> 6)
            If cle_Materiel = 4 _
            OrElse cle_Materiel = 2 _
            OrElse cle_Materiel = 3 Then
                ' Materiel keys 2, 3 and 4 get a real type list; every other materiel falls back
                ' to the single key-0 type.
                RempliComboTypeMateriel()
            Else
                valeurs = New Dictionary(Of Integer, String)
                valeurs.Add(0, rmTypeMateriel.GetString(CStr(FileConfigParam.EnumTypeMateriel.AUCUN)))
                cboTypeMateriel.DataSource = New BindingSource(valeurs, Nothing)
                cboTypeMateriel.DisplayMember = "Value"
                cboTypeMateriel.ValueMember = "Key"
            End If
        End If
        '
        numLuminosite.Value = IIf(cle_Appli = CByte(FileConfigParam.EnumAppli.SELF) AndAlso cle_Materiel = 5, 30, 100)
        ' The LED state checkbox is hidden after every cascade, but ChargeConfig still sets its
        ' Checked value and GetConfig still reads it.
        chkLedEtat.Visible = False
    End Sub
    ''' <summary>
    ''' Items appear in the order they are added: Aucune, Réservation, Accès, Self. Index 0 is
    ''' Aucune, which IsSaisieValide treats as no application chosen. The keys are compared with
    ''' EnumAppli values elsewhere.
    ''' </summary>
    Private Sub RempliComboAppli()
        Dim valeurs As New Dictionary(Of Integer, String)
        valeurs.Add(0, "Aucune")
        valeurs.Add(2, "Réservation")
        valeurs.Add(6, "Accès")
        valeurs.Add(1, "Self")

        cboAppli.DataSource = New BindingSource(valeurs, Nothing)
        cboAppli.DisplayMember = "Value"
        cboAppli.ValueMember = "Key"
        cboAppli.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' With AucunOnly True, only enum value 0 is listed; with False, every value above 0 is listed.
    ''' Example: for values 0, 1 and 2, True lists {0} and False lists {1, 2}.
    ''' </summary>
    Private Sub RempliComboMateriel(Optional ByVal AucunOnly As Boolean = False)
        Dim valeurs As New Dictionary(Of Integer, String)

        Dim itemEnum As Integer
        For Each itemEnum In [Enum].GetValues(GetType(FileConfigParam.EnumMateriel))
            If (Not AucunOnly AndAlso itemEnum > 0) OrElse (AucunOnly AndAlso itemEnum = 0) Then
                valeurs.Add(itemEnum, rmMateriel.GetString(CStr(itemEnum)))
            End If
        Next

        cboMateriel.DataSource = New BindingSource(valeurs, Nothing)
        cboMateriel.DisplayMember = "Value"
        cboMateriel.ValueMember = "Key"
    End Sub
    ''' <summary>
    ''' With AucunOnly True, only value 0 is listed. With False, every value is listed, except that
    ''' values at or below 0 are skipped while the selected materiel key is 4. The empty Then branch
    ''' is that skip, so materiel 4 gets no key-0 type entry.
    ''' </summary>
    Private Sub RempliComboTypeMateriel(Optional ByVal AucunOnly As Boolean = False)
        Dim valeurs As New Dictionary(Of Integer, String)

        Dim itemEnum As Integer
        For Each itemEnum In [Enum].GetValues(GetType(FileConfigParam.EnumTypeMateriel))
            If (AucunOnly AndAlso itemEnum = 0) OrElse (Not AucunOnly) Then
                If (Not AucunOnly) AndAlso itemEnum <= 0 AndAlso CType(cboMateriel.SelectedItem, KeyValuePair(Of Integer, String)).Key = 4 Then
                Else
                    valeurs.Add(itemEnum, rmTypeMateriel.GetString(CStr(itemEnum)))
                End If
            End If
        Next
        cboTypeMateriel.DataSource = New BindingSource(valeurs, Nothing)
        cboTypeMateriel.DisplayMember = "Value"
        cboTypeMateriel.ValueMember = "Key"
    End Sub

    ''' <summary>
    ''' The cast to FileConfigParam runs before the Try, so a config of another type throws to the
    ''' caller instead of returning False. The order matters here: Init reattaches every handler,
    ''' and then the type handler alone is removed so that loading values does not reset the tempos.
    ''' </summary>
    Public Function ChargeConfig(ByVal config As FileConfigBase) As Boolean Implements IControlConfig.ChargeConfig
        Dim param As FileConfigParam = CType(config, FileConfigParam)
        ' Holds the key and value of the last relay tempo applied, so that the error message can
        ' name it. Example: a Com2 B tempo outside the control's range makes the NumericUpDown
        ' throw, and the message shows TEMPO_COM2_RELB_ACCES with the value from the file.
        ' Failures after the Bp2 block still report the Bp2 entry.
        Dim last As String = ""
        Try
            Init()
            RemoveHandler cboTypeMateriel.SelectedIndexChanged, AddressOf cboTypeMateriel_SelectedIndexChanged

            ' affichage des Tempos Relais
            Dim tabRelais As Infragistics.Win.UltraWinTabControl.UltraTab = tabMain.Tabs("TabRelais")
            ' Uses the same visibility rule as the handlers, but reads it from the config instead
            ' of the combos.
            tabRelais.Visible = (param.Appli = FileConfigParam.EnumAppli.ACCES_MATERIEL OrElse param.TypeMateriel = FileConfigParam.EnumTypeMateriel.TQ_SANS_RETOUR)
            '
            Select Case param.Com1RelaiAcces
                ' Any relay value other than "A", including an empty one, is loaded as relay B
                ' with the B tempo.
                Case "A"
                    last = "TEMPO_COM1_RELA_ACCES=" & param.TempoCom1RelaiAAcces
                    numCom1TempoRelai.Value = param.TempoCom1RelaiAAcces
                    cboCom1Relai.SelectedItem = "A"
                Case Else
                    last = "TEMPO_COM1_RELB_ACCES=" & param.TempoCom1RelaiBAcces
                    numCom1TempoRelai.Value = param.TempoCom1RelaiBAcces
                    cboCom1Relai.SelectedItem = "B"
            End Select
            '
            Select Case param.Com2RelaiAcces
                Case "A"
                    last = "TEMPO_COM2_RELA_ACCES=" & param.TempoCom2RelaiAAcces
                    numCom2TempoRelai.Value = param.TempoCom2RelaiAAcces
                    cboCom2Relai.SelectedItem = "A"
                Case Else
                    last = "TEMPO_COM2_RELB_ACCES=" & param.TempoCom2RelaiBAcces
                    numCom2TempoRelai.Value = param.TempoCom2RelaiBAcces
                    cboCom2Relai.SelectedItem = "B"
            End Select
            '
            Select Case param.Com3RelaiAcces
                Case "A"
                    last = "TEMPO_COM3_RELA_ACCES=" & param.TempoCom3RelaiAAcces
                    numCom3TempoRelai.Value = param.TempoCom3RelaiAAcces
                    cboCom3Relai.SelectedItem = "A"
                Case Else
                    last = "TEMPO_COM3_RELB_ACCES=" & param.TempoCom3RelaiBAcces
                    numCom3TempoRelai.Value = param.TempoCom3RelaiBAcces
                    cboCom3Relai.SelectedItem = "B"
            End Select
            '
            Select Case param.Com4RelaiAcces
                Case "A"
                    last = "TEMPO_COM4_RELA_ACCES=" & param.TempoCom4RelaiAAcces
                    numCom4TempoRelai.Value = param.TempoCom4RelaiAAcces
                    cboCom4Relai.SelectedItem = "A"
                Case Else
                    last = "TEMPO_COM4_RELB_ACCES=" & param.TempoCom4RelaiBAcces
                    numCom4TempoRelai.Value = param.TempoCom4RelaiBAcces
                    cboCom4Relai.SelectedItem = "B"
            End Select
            '
            Select Case param.Bp1RelaiAcces
                Case "A"
                    last = "TEMPO_BP1_RELA_ACCES=" & param.TempoBp1RelaiAAcces
                    numBp1TempoRelai.Value = param.TempoBp1RelaiAAcces
                    cboBp1Relai.SelectedItem = "A"
                Case Else
                    last = "TEMPO_BP1_RELB_ACCES=" & param.TempoBp1RelaiBAcces
                    numBp1TempoRelai.Value = param.TempoBp1RelaiBAcces
                    cboBp1Relai.SelectedItem = "B"
            End Select
            '
            Select Case param.Bp2RelaiAcces
                Case "A"
                    last = "TEMPO_BP2_RELA_ACCES=" & param.TempoBp2RelaiAAcces
                    numBp2TempoRelai.Value = param.TempoBp2RelaiAAcces
                    cboBp2Relai.SelectedItem = "A"
                Case Else
                    last = "TEMPO_BP2_RELB_ACCES=" & param.TempoBp2RelaiBAcces
                    numBp2TempoRelai.Value = param.TempoBp2RelaiBAcces
                    cboBp2Relai.SelectedItem = "B"
            End Select
            '
            chkBuzzer.Checked = param.Buzzer
            ' The luminosity set below is overwritten when the application is selected next,
            ' because the application handler is attached and SelectItemCombo sets 30 or 100.
            chkBatterie.Checked = param.Batterie
            chkLedEtat.Checked = param.LedEtat
            numLuminosite.Value = param.BandeauLuminosite

            'Chargements
            cboAppli.SelectedValue = CType(param.Appli, Integer)
            ' The application selection just before this fires the cascade, which rebinds the
            ' materiel list so this value can be found in it. Selecting the materiel then rebuilds
            ' the type list before the type is selected.
            cboMateriel.SelectedValue = CType(param.Materiel, Integer)
            cboTypeMateriel.SelectedValue = CType(param.TypeMateriel, Integer)
            '
            SelectTempoRelais(False)

            ' The config is kept only after every control was set, so IsModified and GetConfig
            ' work on a fully loaded object.
            _configParam = param
            Return True
        Catch e As Exception
            _errorMessage = "Erreur de format de données sur le paramètre " & last & vbCrLf & vbCrLf & e.Message
            ' After a failure no object is held, so the next GetConfig creates a new
            ' FileConfigParam.
            _configParam = Nothing
            Return False
        Finally
            ' Runs on success and on failure. Init attached the type handler and the code above
            ' removed it, so re-adding it here leaves exactly one subscription.
            AddHandler cboTypeMateriel.SelectedIndexChanged, AddressOf cboTypeMateriel_SelectedIndexChanged
        End Try
    End Function

    ''' <summary>
    ''' Saisie des données dans la classe de stockage
    ''' </summary>
    ''' <returns>null si erreur de format des data - la classe de stockage sinon</returns>
    Public Function GetConfig() As FileConfigBase Implements IControlConfig.GetConfig
        ' Copies the controls into the object loaded by ChargeConfig, or into a new one if none is
        ' held. Only the tempo of the selected relay letter is written; the other letter's tempo
        ' keeps its loaded value. If a relay combo shows neither A nor B, that output is left
        ' unchanged. If a conversion throws, the copy stops at that field and the object is
        ' returned as filled up to that point.
        Try
            If _configParam Is Nothing Then
                _configParam = New FileConfigParam
            End If

            ' Groupe paramétrage
            _configParam.Appli = cboAppli.SelectedValue
            ' SelectedValue is the dictionary key, because ValueMember is "Key"; it is assigned
            ' through an implicit conversion from Object.
            _configParam.Materiel = cboMateriel.SelectedValue
            _configParam.TypeMateriel = cboTypeMateriel.SelectedValue
            '
            If cboCom1Relai.SelectedItem = "A" Then
                _configParam.Com1RelaiAcces = "A"
                _configParam.TempoCom1RelaiAAcces = CInt(numCom1TempoRelai.Value)
            End If
            If cboCom1Relai.SelectedItem = "B" Then
                _configParam.Com1RelaiAcces = "B"
                _configParam.TempoCom1RelaiBAcces = CInt(numCom1TempoRelai.Value)
            End If
            If cboCom2Relai.SelectedItem = "A" Then
                _configParam.Com2RelaiAcces = "A"
                _configParam.TempoCom2RelaiAAcces = CInt(numCom2TempoRelai.Value)
            End If
            If cboCom2Relai.SelectedItem = "B" Then
                _configParam.Com2RelaiAcces = "B"
                _configParam.TempoCom2RelaiBAcces = CInt(numCom2TempoRelai.Value)
            End If
            If cboCom3Relai.SelectedItem = "A" Then
                _configParam.Com3RelaiAcces = "A"
                _configParam.TempoCom3RelaiAAcces = CInt(numCom3TempoRelai.Value)
            End If
            If cboCom3Relai.SelectedItem = "B" Then
                _configParam.Com3RelaiAcces = "B"
                _configParam.TempoCom3RelaiBAcces = CInt(numCom3TempoRelai.Value)
            End If
            If cboCom4Relai.SelectedItem = "A" Then
                _configParam.Com4RelaiAcces = "A"
                _configParam.TempoCom4RelaiAAcces = CInt(numCom4TempoRelai.Value)
            End If
            If cboCom4Relai.SelectedItem = "B" Then
                _configParam.Com4RelaiAcces = "B"
                _configParam.TempoCom4RelaiBAcces = CInt(numCom4TempoRelai.Value)
            End If
            If cboBp1Relai.SelectedItem = "A" Then
                _configParam.Bp1RelaiAcces = "A"
                _configParam.TempoBp1RelaiAAcces = CInt(numBp1TempoRelai.Value)
            End If
            If cboBp1Relai.SelectedItem = "B" Then
                _configParam.Bp1RelaiAcces = "B"
                _configParam.TempoBp1RelaiBAcces = CInt(numBp1TempoRelai.Value)
            End If
            If cboBp2Relai.SelectedItem = "A" Then
                _configParam.Bp2RelaiAcces = "A"
                _configParam.TempoBp2RelaiAAcces = CInt(numBp2TempoRelai.Value)
            End If
            If cboBp2Relai.SelectedItem = "B" Then
                _configParam.Bp2RelaiAcces = "B"
                _configParam.TempoBp2RelaiBAcces = CInt(numBp2TempoRelai.Value)
            End If
            '
            _configParam.Buzzer = chkBuzzer.Checked
            _configParam.Batterie = chkBatterie.Checked
            ' The LED state is copied even though SelectItemCombo hides its checkbox.
            _configParam.LedEtat = chkLedEtat.Checked
            ' CInt rounds the Decimal value of the NumericUpDown to a whole number.
            _configParam.BandeauLuminosite = CInt(numLuminosite.Value)
        Catch

        End Try
        Return _configParam
    End Function
    ''' <summary>
    ''' Initialise le composant graphique à blanc
    ''' </summary>
    Public Sub Init() Implements IControlConfig.Init
        ' The handlers are detached while the combos are refilled, so the cascade does not run on
        ' half-bound lists and no event is raised during the reset.
        RemoveHandler cboAppli.SelectedIndexChanged, AddressOf cboAppliMateriel_SelectedIndexChanged
        RemoveHandler cboMateriel.SelectedIndexChanged, AddressOf cboAppliMateriel_SelectedIndexChanged
        RemoveHandler cboTypeMateriel.SelectedIndexChanged, AddressOf cboTypeMateriel_SelectedIndexChanged

        RempliComboAppli()
        ' Materiel and type start with only the key-0 entry. The application cascade later
        ' replaces them, and the Items.Count = 1 test in SelectItemCombo relies on this single
        ' entry.
        RempliComboMateriel(True)
        RempliComboTypeMateriel(True)

        ' The handlers are reattached before the relay combos and tempos are reset. Those controls
        ' are not handled here, so nothing cascades.
        AddHandler cboAppli.SelectedIndexChanged, AddressOf cboAppliMateriel_SelectedIndexChanged
        AddHandler cboMateriel.SelectedIndexChanged, AddressOf cboAppliMateriel_SelectedIndexChanged
        AddHandler cboTypeMateriel.SelectedIndexChanged, AddressOf cboTypeMateriel_SelectedIndexChanged

        ' Index 0 of each relay combo is taken as the default letter. Their items come from the
        ' designer, not from this class.
        cboCom1Relai.SelectedIndex = 0
        cboCom2Relai.SelectedIndex = 0
        cboCom3Relai.SelectedIndex = 0
        cboCom4Relai.SelectedIndex = 0
        cboBp1Relai.SelectedIndex = 0
        cboBp2Relai.SelectedIndex = 0
        '
        numCom1TempoRelai.Value = 3000
        numCom2TempoRelai.Value = 3000
        numCom3TempoRelai.Value = 3000
        numCom4TempoRelai.Value = 3000
        numBp1TempoRelai.Value = 3000
        numBp2TempoRelai.Value = 3000
        '
        numLuminosite.Value = 30
    End Sub
    ''' <summary>
    ''' Vérifie que toutes les données ont bien été saisies dans l'écran
    ''' </summary>
    ''' <returns>True si toutes les données nécessaires ont été renseignées</returns>
    Public Function IsSaisieValide() As Boolean Implements IControlConfig.IsSaisieValide
        ' Valid only when an application other than the first entry (Aucune) is selected; the
        ' materiel, type and relay fields are not checked.
        Return cboAppli.SelectedIndex > 0
    End Function

    ''' <summary>
    ''' Raised after every change of application, materiel or type handled above. This includes the
    ''' changes ChargeConfig makes by selecting the application and materiel, but not its type
    ''' change, because that handler is detached then.
    ''' </summary>
    Protected Sub OnSelectedFonctionnement(ByVal e As EventArgs)
        RaiseEvent SelectedFonctionnement(Me, e)
    End Sub
End Class
