' A user control that offers a choice among two or three coded values, either as up to three check
' boxes or as a single option set. Setting StyleControl, TypeSelection or SpaceVertical rebuilds
' captions, tags, option items and layout through SetStyleControl. That method depends on two
' flags that GererParametresAccessibles loads from application settings, so the settings are read
' in the constructor before the first layout. Valeur passes through SetSelection and GetSelection:
' in check style it is a ", "-separated list of tags, and in option style it is a single item
' value. ValeurDisabled does the same for which choices are greyed out, and every box or option
' change is forwarded as ValueChange.
Option Strict Off

Imports VELRELIA.Environnement
Imports VELRELIA.Conversion
Imports VELRELIA.Database
Imports VELRELIA.Graphisme
Imports System.Resources
Imports System.Reflection
Imports VELRELIA.Ressources
Imports VELRELIA.Config
Imports VELRELIA.Global

Public Class TS_SelectChkOpt

#Region "Variables Private"
    'True  : Toutes les cases ne sont pas cochées
    'False : Au moins une case n'est pas cochée
    Private _AllUnChecked As Boolean = False

    'Représente le style (option => OptionSet, check => checkbox) de contrôle
    Private _StyleControl As Style = Style.StyleCheck
    'Représente la liste des types de sélection possibles
    Private _TypeSelection As Selection = Selection.Hote
    'Représente l'espace vertical entre les éléments de sélection
    Private _SpaceVertical As Integer = 5
    ' Représente la valeur du contrôle
    ' Si ce contrôle est du type option une seule valeur est possible
    ' Sinon il peut y avoir plusieurs valeurs séparés par des ','
    Private _Valeur As String = String.Empty

    ''' <summary>
    ''' Resource sets from the assembly holding Ressources.Ressources; SetStyleControl reads
    ''' captions from the plural host, adult, mode and sex sets under the keys "0", "1" and "2".
    ''' </summary>
    Private rmTypeHote As New Resources.ResourceManager("VELRELIA.Ressources.TypeHote", GetType(Ressources.Ressources).Assembly)
    Private rmTypeHotes As New Resources.ResourceManager("VELRELIA.Ressources.TypeHotes", GetType(Ressources.Ressources).Assembly)
    Private rmAdulte As New Resources.ResourceManager("VELRELIA.Ressources.Adulte", GetType(Ressources.Ressources).Assembly)
    Private rmMode As New Resources.ResourceManager("VELRELIA.Ressources.Mode", GetType(Ressources.Ressources).Assembly)
    Private rmSexe As New Resources.ResourceManager("VELRELIA.Ressources.Sexe", GetType(Ressources.Ressources).Assembly)

    ''' <summary>
    ''' These stay True until GererParametresAccessibles reads UseStagiaire and UseForfaitModule.
    ''' They decide whether Hote and Mode get a third check box and option item, and what NbControls
    ''' reports.
    ''' </summary>
    Private _VisuStagiaire As Boolean = True
    Private _VisuForfaitModule As Boolean = True
#End Region

#Region "Properties"
    ''' <summary>
    ''' This is writable from outside, but the next read of Valeur or NbSelect overwrites it.
    ''' </summary>
    Public Property AllUnChecked() As Boolean
        Get
            Return _AllUnChecked
        End Get
        Set(ByVal Value As Boolean)
            _AllUnChecked = Value
        End Set
    End Property

    ''' <summary>
    ''' Each of these three setters calls SetStyleControl at once. Checked states are not touched,
    ''' so after a TypeSelection change the same boxes stay ticked under new tags.
    ''' </summary>
    Public Property StyleControl() As Style
        Get
            Return _StyleControl
        End Get
        Set(ByVal Value As Style)
            _StyleControl = Value
            SetStyleControl()
        End Set
    End Property
    Public Property TypeSelection() As Selection
        Get
            Return _TypeSelection
        End Get
        Set(ByVal Value As Selection)
            _TypeSelection = Value
            SetStyleControl()
        End Set
    End Property
    Public Property SpaceVertical() As Integer
        Get
            Return _SpaceVertical
        End Get
        Set(ByVal Value As Integer)
            _SpaceVertical = Value
            SetStyleControl()
        End Set
    End Property

    ''' <summary>
    ''' Reading goes through GetSelection, not _Valeur. For example, Hote in check style with the
    ''' first and third boxes ticked yields "0, 2".
    ''' </summary>
    Public Property Valeur() As String
        Get
            Return GetSelection()
        End Get
        Set(ByVal Value As String)
            _Valeur = Value
            SetSelection()
        End Set
    End Property

    ''' <summary>
    ''' Returns the tags of disabled boxes in the same ", " format as Valeur, e.g. "1" when only the
    ''' second box is disabled. In option style it returns "0" or "1" for the whole option set.
    ''' </summary>
    Public Property ValeurDisabled() As String
        Get
            Dim stmp As String = ""

            Select Case _StyleControl
                Case Style.StyleCheck
                    If Not chkFirst.Enabled Then
                        stmp = chkFirst.Tag
                    End If

                    If Not chkSecond.Enabled Then
                        If stmp.Trim <> "" Then
                            stmp &= ", "
                        End If
                        stmp &= chkSecond.Tag
                    End If

                    If Not chkThird.Enabled Then
                        If stmp.Trim <> "" Then
                            stmp &= ", "
                        End If
                        stmp &= chkThird.Tag
                    End If

                Case Style.StyleOption
                    stmp = IIf(optOption.Enabled, 0, 1)
            End Select

            Return stmp
        End Get
        Set(ByVal Value As String)
            ' Works as a full replacement: all three boxes are re-enabled first, then each
            ' trimmed, non-blank entry disables the first box whose tag matches, so omitted tags
            ' end up enabled.
            Select Case _StyleControl
                Case Style.StyleCheck
                    chkFirst.Enabled = True
                    chkSecond.Enabled = True
                    chkThird.Enabled = True

                    Dim index As Integer = 0
                    Dim aValeurs As String() = Value.Split(New Char() {","c})
                    For index = 0 To aValeurs.Length - 1
                        If aValeurs(index).Trim <> "" Then
                            If chkFirst.Tag = aValeurs(index).Trim Then
                                chkFirst.Enabled = False

                            ElseIf chkSecond.Tag = aValeurs(index).Trim Then
                                chkSecond.Enabled = False

                            ElseIf chkThird.Tag = aValeurs(index).Trim Then
                                chkThird.Enabled = False

                            End If
                        End If
                    Next

                Case Style.StyleOption
                    ' Only a value equal to 1 disables the option set, and CDbl throws on text
                    ' that is not numeric.
                    optOption.Enabled = IIf(CDbl(Value) = 1, False, True)
            End Select
        End Set
    End Property
    ''' <summary>
    ''' Counts the non-empty entries, so "0, 2" splits into "0" and " 2" and gives 2. It also
    ''' refreshes AllUnChecked, and in the disabled fallback it counts the enabled tags.
    ''' </summary>
    Public ReadOnly Property NbSelect() As Integer
        Get
            Dim aValeurs As String() = GetSelection.Split(New Char() {","c}, StringSplitOptions.RemoveEmptyEntries)
            Return aValeurs.Length
        End Get
    End Property
    ''' <summary>
    ''' Adulte and Sexe always give 2; Hote and Mode give 3 or 2 depending on the matching settings
    ''' flag.
    ''' </summary>
    Public ReadOnly Property NbControls() As Integer
        Get
            Select Case _TypeSelection
                Case Selection.Adulte
                    Return 2
                Case Selection.Hote
                    If _VisuStagiaire Then
                        Return 3
                    Else
                        Return 2
                    End If
                Case Selection.Mode
                    If _VisuForfaitModule Then
                        Return 3
                    Else
                        Return 2
                    End If
                Case Selection.Sexe
                    Return 2
            End Select
        End Get
    End Property
#End Region

#Region "Evènements"
    ''' <summary>
    ''' Raised with no arguments by each check box and by the option set; handlers read Valeur to
    ''' learn the new state.
    ''' </summary>
    Public Event ValueChange()
#End Region

    Public Sub New()

        MyBase.New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        GererParametresAccessibles()
        ' The settings must already be loaded here so that the first layout knows whether the
        ' third box and third option item exist.
        SetStyleControl()

    End Sub

#Region "Autres"
    Private Sub TS_SelectChkOpt_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Reloads the settings once the control sits in an accessible parent. SetStyleControl is
        ' not called again, so the new flags reach NbControls at once but the layout only on the
        ' next property change.
        If Me.Parent.IsAccessible Then
            GererParametresAccessibles()
        End If
    End Sub
#End Region

#Region "Check"
    Private Sub chkFirst_CheckedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFirst.CheckedValueChanged
        RaiseEvent ValueChange()
    End Sub

    Private Sub chkSecond_CheckedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSecond.CheckedValueChanged
        RaiseEvent ValueChange()
    End Sub

    Private Sub chkThird_CheckedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkThird.CheckedValueChanged
        RaiseEvent ValueChange()
    End Sub
#End Region

#Region "Option"
    Private Sub optOption_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optOption.ValueChanged
        RaiseEvent ValueChange()
    End Sub
#End Region

#Region "Methods"
    ''' <summary>
    ''' Works in two passes: first captions, tags and option items for the selection type, then
    ''' visibility and placement for the style. Tags are the integers 0, 1 and 2, except that Sexe
    ''' boxes carry "F" and "M" while its option items still carry 0 and 1.
    ''' </summary>
    Private Sub SetStyleControl()

        'Condition de selection dynamique
        Select Case _TypeSelection
            Case Selection.Adulte
                ' Only the first two boxes are set up here; chkThird keeps the text and tag of an
                ' earlier type, starting with the Hote values applied in the constructor.
                Me.chkFirst.Text = rmAdulte.GetObject("0")
                Me.chkFirst.Tag = 0 'Estime que les enfants
                Me.chkSecond.Text = rmAdulte.GetObject("1")
                Me.chkSecond.Tag = 1 ' Estime que les adultes

                Me.optOption.Items(0).DisplayText = rmAdulte.GetObject("0")
                Me.optOption.Items(0).DataValue = 0 'Estime que les enfants
                Me.optOption.Items(1).DisplayText = rmAdulte.GetObject("1")
                Me.optOption.Items(1).DataValue = 1 ' Estime que les adultes

                DefinirTooltip("En cochant ""Adultes"" et ""Mineurs"", les fiches dont la date de naissance n'est pas définie ne seront pas retenues." & ControlChars.CrLf & _
                "Pour avoir tout le monde, il est conseillé de ne rien sélectionner (plutôt que de tout sélectionner).")

            Case Selection.Hote
                ' Hote and Mode define no tooltip, so the last one set by Adulte or Sexe stays on
                ' the control.
                Me.chkFirst.Text = rmTypeHotes.GetObject("0")
                Me.chkFirst.Tag = 0
                Me.chkSecond.Text = rmTypeHotes.GetObject("1")
                Me.chkSecond.Tag = 1
                Me.chkThird.Text = rmTypeHotes.GetObject("2")
                Me.chkThird.Tag = 2

                Me.optOption.Items(0).DisplayText = rmTypeHotes.GetObject("0")
                Me.optOption.Items(0).DataValue = 0
                Me.optOption.Items(1).DisplayText = rmTypeHotes.GetObject("1")
                Me.optOption.Items(1).DataValue = 1

                ' Keeps the option set at three items when _VisuStagiaire is on and at two when it
                ' is off; the count checks stop repeated calls from adding or removing twice.
                If _VisuStagiaire Then
                    If Me.optOption.Items.Count = 2 Then
                        Me.optOption.Items.Add(2)
                        Me.optOption.Items(2).DisplayText = rmTypeHotes.GetObject("2")
                        Me.optOption.Items(2).DataValue = 2
                    End If
                Else
                    If Me.optOption.Items.Count = 3 Then
                        Me.optOption.Items.Remove(2)
                    End If
                End If

            Case Selection.Mode
                Me.chkFirst.Text = rmMode.GetObject("0")
                Me.chkFirst.Tag = 0
                Me.chkSecond.Text = rmMode.GetObject("1")
                Me.chkSecond.Tag = 1
                Me.chkThird.Text = rmMode.GetObject("2")
                Me.chkThird.Tag = 2

                Me.optOption.Items(0).DisplayText = rmMode.GetObject("0")
                Me.optOption.Items(0).DataValue = 0
                Me.optOption.Items(1).DisplayText = rmMode.GetObject("1")
                Me.optOption.Items(1).DataValue = 1

                ' Same two-or-three item rule as Hote, driven by _VisuForfaitModule.
                If _VisuForfaitModule Then
                    If Me.optOption.Items.Count = 2 Then
                        Me.optOption.Items.Add(2)
                        Me.optOption.Items(2).DisplayText = rmMode.GetObject("2")
                        Me.optOption.Items(2).DataValue = 2
                    End If
                Else
                    If Me.optOption.Items.Count = 3 Then
                        Me.optOption.Items.Remove(2)
                    End If
                End If

            Case Selection.Sexe
                Me.chkFirst.Text = rmSexe.GetObject("0")
                Me.chkFirst.Tag = "F"
                Me.chkSecond.Text = rmSexe.GetObject("1")
                Me.chkSecond.Tag = "M"

                Me.optOption.Items(0).DisplayText = rmSexe.GetObject("0")
                Me.optOption.Items(0).DataValue = 0
                Me.optOption.Items(1).DisplayText = rmSexe.GetObject("1")
                Me.optOption.Items(1).DataValue = 1

                DefinirTooltip("En cochant ""Filles"" et ""Garçons"", les fiches dont le sexe n'est pas défini ne seront pas retenues." & ControlChars.CrLf & _
                "Pour avoir tout le monde, il est conseillé de ne rien sélectionner (plutôt que de tout sélectionner).")
        End Select

        'Condition de sélection de style
        Select Case _StyleControl
            Case Style.StyleCheck
                Me.optOption.Visible = False
                Me.chkFirst.Visible = True
                ' Boxes are stacked from half the spacing down. With SpaceVertical 5, chkFirst.Top
                ' is CInt(2.5) = 2 (round to even), and each following box starts 5 pixels below
                ' the previous box's bottom.
                Me.chkFirst.Top = CInt(_SpaceVertical / 2)
                Me.chkFirst.Left = 5
                Me.chkSecond.Visible = True
                Me.chkSecond.Top = Me.chkFirst.Top + Me.chkFirst.Height + _SpaceVertical
                Me.chkSecond.Left = 5
                ' chkThird is still positioned when hidden, so it keeps a place if a later call
                ' shows it.
                Me.chkThird.Visible = (_TypeSelection = Selection.Hote AndAlso _VisuStagiaire) OrElse (_TypeSelection = Selection.Mode AndAlso _VisuForfaitModule)
                Me.chkThird.Top = Me.chkSecond.Top + Me.chkSecond.Height + _SpaceVertical
                Me.chkThird.Left = 5

                ' For Hote and Mode this overrides any Enabled state set on chkThird from settings
                ' or through ValeurDisabled; Adulte and Sexe leave it untouched.
                If _TypeSelection = Selection.Hote Then
                    Me.chkThird.Enabled = _VisuStagiaire
                ElseIf _TypeSelection = Selection.Mode Then
                    Me.chkThird.Enabled = _VisuForfaitModule
                End If

            Case Style.StyleOption
                Me.chkFirst.Visible = False
                Me.chkSecond.Visible = False
                Me.chkThird.Visible = False
                Me.optOption.Visible = True
                ' Option items are spaced with the same SpaceVertical value instead of explicit
                ' positions.
                Me.optOption.ItemSpacingVertical = _SpaceVertical
                Me.optOption.Top = 0
                Me.optOption.Left = 5
        End Select
    End Sub

    Private Function GetSelection() As String
        Dim sValue As String = ""
        Dim stmp As String

        ' ValeurDisabled is read first because the fallback below needs to know whether any box is
        ' disabled.
        stmp = ValeurDisabled

        _AllUnChecked = False

        Select Case _StyleControl
            Case Style.StyleCheck
                If chkFirst.Checked Then
                    sValue = chkFirst.Tag
                End If

                If chkSecond.Checked Then
                    If sValue.Trim <> "" Then
                        sValue &= ", "
                    End If
                    sValue &= chkSecond.Tag
                End If

                If chkThird.Checked Then
                    If sValue.Trim <> "" Then
                        sValue &= ", "
                    End If
                    sValue &= chkThird.Tag
                End If

                ' With nothing checked, the result is every enabled tag whenever some box is
                ' disabled. For example, Hote with the second box disabled gives "0, 2". If no box
                ' is disabled, an empty string is returned.
                If sValue = String.Empty Then
                    If stmp <> String.Empty Then
                        _AllUnChecked = True
                        sValue = ""
                        If chkFirst.Enabled Then
                            sValue = chkFirst.Tag
                        End If

                        If chkSecond.Enabled Then
                            If sValue.Trim <> "" Then
                                sValue &= ", "
                            End If
                            sValue &= chkSecond.Tag
                        End If

                        If chkThird.Enabled Then
                            If sValue.Trim <> "" Then
                                sValue &= ", "
                            End If
                            sValue &= chkThird.Tag
                        End If
                    End If
                End If

            Case Style.StyleOption
                ' Returns the selected item's DataValue, so Sexe yields 0 or 1 here but "F" or "M"
                ' in check style.
                sValue = optOption.Value
        End Select

        Return sValue
    End Function

    Private Sub SetSelection()
        Select Case _StyleControl
            Case Style.StyleCheck
                ' All boxes are cleared first, so the new value replaces the old selection instead
                ' of merging with it; blank input leaves everything unchecked.
                chkFirst.Checked = False
                chkSecond.Checked = False
                chkThird.Checked = False

                If _Valeur.Trim <> "" Then
                    Dim index As Integer = 0
                    Dim aValeurs As String() = _Valeur.Split(New Char() {","c})
                    For index = 0 To aValeurs.Length - 1
                        ' Each trimmed entry checks at most one box, the first whose tag matches.
                        ' Entries matching a disabled box, or no box at all, are ignored, which is
                        ' why Valeur can read back differently.
                        If chkFirst.Tag = aValeurs(index).Trim AndAlso chkFirst.Enabled Then
                            chkFirst.Checked = True

                        ElseIf chkSecond.Tag = aValeurs(index).Trim AndAlso chkSecond.Enabled Then
                            chkSecond.Checked = True

                        ElseIf chkThird.Tag = aValeurs(index).Trim AndAlso chkThird.Enabled Then
                            chkThird.Checked = True

                        End If
                    Next
                End If

            Case Style.StyleOption
                ' The whole string goes to the option set as one value; a comma list is not split
                ' in this style.
                optOption.Value = _Valeur
        End Select
    End Sub

    Private Sub DefinirTooltip(ByVal sTooltip As String)
        Dim uti As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo
        uti = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo(sTooltip, Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        ' One tooltip object is attached to the control and to each child, so hovering anywhere
        ' shows the same text.
        tipSelectChkOpt.SetUltraToolTip(Me, uti)
        tipSelectChkOpt.SetUltraToolTip(chkFirst, uti)
        tipSelectChkOpt.SetUltraToolTip(chkSecond, uti)
        tipSelectChkOpt.SetUltraToolTip(chkThird, uti)
        tipSelectChkOpt.SetUltraToolTip(optOption, uti)
    End Sub

    ''' <summary>
    ''' In Mode, each of the three boxes is enabled from its own setting, and the two flags are then
    ''' loaded for every type. If the list is Nothing, nothing changes. An exception such as a
    ''' missing key or a failed conversion is caught, and whatever was assigned before it stays.
    ''' </summary>
    Private Sub GererParametresAccessibles()
        Try
            If Not Variables.ListParametre Is Nothing Then
                If _TypeSelection = Selection.Mode Then
                    chkFirst.Enabled = Variables.ListParametre("UseArgent").Parametre_Valeur
                    chkSecond.Enabled = Variables.ListParametre("UseForfait").Parametre_Valeur
                    chkThird.Enabled = Variables.ListParametre("UseForfaitModule").Parametre_Valeur
                End If

                _VisuForfaitModule = CType(Variables.ListParametre("UseForfaitModule").Parametre_Valeur, Boolean)
                _VisuStagiaire = CType(Variables.ListParametre("UseStagiaire").Parametre_Valeur, Boolean)
            End If
        Catch ex As Exception
            Dim erreur As Integer = 0
        End Try
    End Sub
#End Region

#Region "Enum"
    ''' <summary>
    ''' Aliases share the underlying values, so Classique and Vertical act exactly as StyleCheck,
    ''' and Premier as StyleOption, in every Select Case here.
    ''' </summary>
    Public Enum Style
        StyleOption
        StyleCheck
        ' Noms employés par TSCompta (autre version de l'énumération)
        Classique = StyleCheck
        Vertical = StyleCheck
        ' Nom employé par TSGlobal (frmPhoto : un seul type d'hôte choisi)
        Premier = StyleOption
    End Enum

    ''' <summary>
    ''' Multiple, chkMulti and aucune equal Hote, so they get the host captions and the
    ''' _VisuStagiaire-dependent third choice.
    ''' </summary>
    Public Enum Selection
        Adulte
        Hote
        Mode
        Sexe
        ' Noms employés par TSCompta (autre version de l'énumération) : les types d'hôte
        Multiple = Hote
        chkMulti = Hote
        ' Nom employé par TSGlobal (frmPhoto : la liste des types d'hôte)
        aucune = Hote
    End Enum
#End Region

End Class
