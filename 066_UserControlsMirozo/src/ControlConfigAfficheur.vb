' Edits display settings held in a FileConfigAfficheur through check boxes for screen swap and
' 180-degree rotation, two option buttons choosing the diagnostic screen, and a numeric display
' time. ChargeConfig resets the inputs with Init, fills them from a loaded config and keeps that
' object. IsModified compares the inputs with that object, and GetConfig writes the inputs back
' into it, creating one if none is held. Setting ConfigParam overwrites the inputs with values
' derived from the equipment type, which IsModified then reports as changes.
Imports Materiel
Imports Global_Config
Imports System.ComponentModel

Public Class ControlConfigAfficheur
    Implements IControlConfig

    Private _configAfficheur As FileConfigAfficheur
    ''' <summary>
    ''' Set only by a failed ChargeConfig and never cleared on success, so it is meaningful only
    ''' after a False return.
    ''' </summary>
    Private _ErrorMessage As String = ""

    Private modeExpert As Boolean

    Private _configParam As FileConfigParam

    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().

    End Sub

    <Browsable(False)> _
    Public Property ConfigAfficheur() As FileConfigAfficheur
        Get
            Return _configAfficheur
        End Get
        Set(ByVal Value As FileConfigAfficheur)
            _configAfficheur = Value
        End Set
    End Property

    Public ReadOnly Property ErrorMessage() As String Implements IControlConfig.ErrorMessage
        Get
            Return _ErrorMessage
        End Get
    End Property

    <Browsable(True), DefaultValue(False), Description("Affiche les controles de maintenance en mode Expert")> _
    Public Property Expert() As Boolean Implements IControlConfig.Expert
        Get
            Return modeExpert

        End Get
        Set(ByVal Value As Boolean)
            modeExpert = Value
            ' Outside expert mode the whole control and all its inputs are disabled, so values can
            ' be viewed but not edited.
            Me.Enabled = modeExpert

        End Set
    End Property

    Public Property ConfigParam() As FileConfigParam
        Get
            Return _configParam
        End Get
        Set(ByVal Value As FileConfigParam)
            _configParam = Value

            ' Values are derived only when a parameter object is set with Appli equal to 1 and a
            ' Materiel other than BORNE_MURALE. For example, TQ_TL2_GAUCHE gives external rotation
            ' on, internal rotation off, swap on and the internal diagnostic, and TQ_TL2_DROITE
            ' gives the same without external rotation. Any other type selects the external
            ' diagnostic. Otherwise, including Nothing, all boxes are cleared and the internal
            ' diagnostic is chosen. The display time is never touched here.
            If Not _configParam Is Nothing AndAlso _configParam.Appli = 1 AndAlso _configParam.Materiel <> FileConfigParam.EnumMateriel.BORNE_MURALE Then
                chkRotation180EcranExterne.Checked = (_configParam.TypeMateriel = FileConfigParam.EnumTypeMateriel.TQ_TL2_GAUCHE)
                chkRotation180EcranInterne.Checked = False
                chkPermuteEcran.Checked = True

                optDiagInterne.Checked = (_configParam.TypeMateriel = FileConfigParam.EnumTypeMateriel.TQ_TL2_GAUCHE OrElse _
                        _configParam.TypeMateriel = FileConfigParam.EnumTypeMateriel.TQ_TL2_DROITE)

                optDiagExterne.Checked = Not optDiagInterne.Checked

            Else
                chkRotation180EcranExterne.Checked = False
                chkRotation180EcranInterne.Checked = False
                chkPermuteEcran.Checked = False

                optDiagInterne.Checked = True
                optDiagExterne.Checked = Not optDiagInterne.Checked
            End If

        End Set
    End Property

    Public ReadOnly Property IsModified() As Boolean Implements IControlConfig.IsModified
        Get
            ' Requires _configAfficheur to be set first by ChargeConfig or GetConfig. Returns True
            ' at the first input that differs.
            If chkPermuteEcran.Checked <> _configAfficheur.IsPermute Then Return True
            If chkRotation180EcranInterne.Checked <> _configAfficheur.Rotation180EcranInterne Then Return True
            If chkRotation180EcranExterne.Checked <> _configAfficheur.Rotation180EcranExterne Then Return True
            If optDiagInterne.Checked AndAlso _configAfficheur.Diagnostic <> FileConfigAfficheur.EnumEcran.INTERNE Then Return True
            If optDiagExterne.Checked AndAlso _configAfficheur.Diagnostic <> FileConfigAfficheur.EnumEcran.EXTERNE Then Return True
            If numTempsAffichageConfig.Value <> _configAfficheur.TempsAffichageConfig Then Return True

            Return False

        End Get
    End Property

    Public Function ChargeConfig(ByVal config As FileConfigBase) As Boolean Implements IControlConfig.ChargeConfig
        Dim _config As FileConfigAfficheur
        Dim currentparam As String = ""

        ' The cast sits outside the Try, so a config of another type propagates to the caller
        ' instead of returning False.
        _config = CType(config, FileConfigAfficheur)

        Try

            ' Resetting first means a read that fails part way leaves defaults, not stale values,
            ' in the later fields.
            Init()

            ' currentparam is updated before each field, so the error message names the setting
            ' being read when the exception occurred.
            currentparam = "INVERSEOUT=" & _config.Rotation180EcranExterne
            Me.chkRotation180EcranExterne.Checked = _config.Rotation180EcranExterne

            currentparam = "INVERSEIN=" & _config.Rotation180EcranInterne
            Me.chkRotation180EcranInterne.Checked = _config.Rotation180EcranInterne

            currentparam = "PERMUTE=" & _config.IsPermute
            Me.chkPermuteEcran.Checked = _config.IsPermute

            currentparam = "DIAGNOSTIC=" & _config.Diagnostic
            Me.optDiagInterne.Checked = (_config.Diagnostic = FileConfigAfficheur.EnumEcran.INTERNE)

            Me.optDiagExterne.Checked = Not Me.optDiagInterne.Checked


            ' The stored time is clamped into the box's range instead of failing. A value below
            ' Minimum shows as Minimum, and IsModified then reports a change because the box no
            ' longer matches the stored value.
            If _config.TempsAffichageConfig < Me.numTempsAffichageConfig.Minimum Then
                Me.numTempsAffichageConfig.Value = Me.numTempsAffichageConfig.Minimum
            ElseIf _config.TempsAffichageConfig > Me.numTempsAffichageConfig.Maximum Then
                Me.numTempsAffichageConfig.Value = Me.numTempsAffichageConfig.Maximum
            Else
                Me.numTempsAffichageConfig.Value = _config.TempsAffichageConfig
            End If

            ' Kept only on success. This same instance is later compared by IsModified and updated
            ' by GetConfig.
            _configAfficheur = _config

            Return True

        Catch ex As Exception

            _ErrorMessage = "Erreur de format de données sur le paramètre " + currentparam + vbCrLf + vbCrLf + ex.Message
            ' Cleared on failure, so GetConfig builds a fresh config rather than reusing a partly
            ' read one.
            _configAfficheur = Nothing

            Return False
        End Try
    End Function

    Public Function GetConfig() As FileConfigBase Implements IControlConfig.GetConfig

        Try
            'Le controle est valide, creation du fichier de config
            If _configAfficheur Is Nothing Then
                ' Otherwise the loaded instance is updated in place.
                _configAfficheur = New FileConfigAfficheur
            End If

            _configAfficheur.IsPermute = chkPermuteEcran.Checked
            ' EXTERNE is stored only when its option is checked. Any other state gives INTERNE.
            _configAfficheur.Diagnostic = CType(IIf(optDiagExterne.Checked, FileConfigAfficheur.EnumEcran.EXTERNE, FileConfigAfficheur.EnumEcran.INTERNE), FileConfigAfficheur.EnumEcran)

            _configAfficheur.Rotation180EcranInterne = chkRotation180EcranInterne.Checked
            _configAfficheur.Rotation180EcranExterne = chkRotation180EcranExterne.Checked
            _configAfficheur.TempsAffichageConfig = Convert.ToInt32(numTempsAffichageConfig.Value)


        Catch

        End Try

        ' Exceptions while copying are ignored, so the returned object holds whichever fields were
        ' written before the failure.
        Return _configAfficheur

    End Function

    Public Sub Init() Implements IControlConfig.Init
        chkPermuteEcran.Checked = False
        chkRotation180EcranInterne.Checked = False
        chkRotation180EcranExterne.Checked = False
        optDiagInterne.Checked = True
        numTempsAffichageConfig.Value = 0
    End Sub

    Public Function IsSaisieValide() As Boolean Implements IControlConfig.IsSaisieValide
        ' Every input is accepted; the numeric box already confines the time to its own range.
        Return True
    End Function

End Class
