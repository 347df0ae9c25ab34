' A user control that edits a display configuration: screen swapping, 180° rotation of each
' screen, which screen shows diagnostics, and a configuration display time. ChargeConfig resets
' the controls through Init, then fills them from a FileConfigAfficheur and keeps that object.
' GetConfig writes the control values back into the kept object. IsModified compares the controls
' with that same object, so it relies on a prior successful ChargeConfig or GetConfig. Setting
' ConfigParam applies hardware-based presets to the controls only.
Imports System.ComponentModel
Imports Mirozo.Materiel

''' <summary>
''' Contrôle permettant de configurer un afficheur
''' </summary>
Public Class ControlConfigAfficheur
    Implements IControlConfig

    ''' <summary>
    ''' The object kept by ChargeConfig; GetConfig writes into it, IsModified compares against it,
    ''' and a failed load clears it.
    ''' </summary>
    Private _configAfficheur As FileConfigAfficheur
    ''' <summary>
    ''' Objet de configuration pour un afficheur
    ''' </summary>
    <Browsable(False)> _
    Public Property ConfigAfficheur() As FileConfigAfficheur
        Get
            Return _configAfficheur
        End Get
        Set(ByVal value As FileConfigAfficheur)
            _configAfficheur = value
        End Set
    End Property

    ''' <summary>
    ''' Filled only when ChargeConfig fails, naming the parameter being read followed by the
    ''' exception text.
    ''' </summary>
    Private _ErrorMessage As String = ""
    ''' <summary>
    ''' Message d'erreur
    ''' </summary>
    Public ReadOnly Property ErrorMessage() As String Implements IControlConfig.ErrorMessage
        Get
            Return _ErrorMessage
        End Get
    End Property

    Private modeExpert As Boolean
    ''' <summary>
    ''' Affiche les controles de maintenance
    ''' </summary>
    <Description("Affiche les controles de maintenance en mode Expert"), DefaultValue(False), Browsable(True)> _
    Public Property Expert() As Boolean Implements IControlConfig.Expert
        Get
            Return modeExpert
        End Get
        Set(ByVal value As Boolean)
            modeExpert = value
            ' The control's enabled state follows expert mode, so outside expert mode every check
            ' box, option and the time field are greyed out.
            Me.Enabled = modeExpert
        End Set
    End Property


    Private _configParam As FileConfigParam
    Public Property ConfigParam() As FileConfigParam
        Get
            Return _configParam
        End Get
        Set(ByVal value As FileConfigParam)
            _configParam = value

            ' Presets apply only when Appli is 1 and the hardware isn't a wall terminal. For
            ' example, TQ_TL2_GAUCHE rotates the external screen, swaps screens and sends
            ' diagnostics to the internal screen, while any type other than TQ_TL2_GAUCHE or
            ' TQ_TL2_DROITE sends diagnostics to the external one. Only the controls change, so
            ' IsModified then reports the difference.
            If Not _configParam Is Nothing AndAlso _configParam.Appli = 1 AndAlso _configParam.Materiel <> FileConfigParam.EnumMateriel.BORNE_MURALE Then
                chkRotation180EcranExterne.Checked = _configParam.TypeMateriel = FileConfigParam.EnumTypeMateriel.TQ_TL2_GAUCHE
                chkRotation180EcranInterne.Checked = False
                chkPermuteEcran.Checked = True
                optDiagInterne.Checked = _configParam.TypeMateriel = FileConfigParam.EnumTypeMateriel.TQ_TL2_GAUCHE OrElse _configParam.TypeMateriel = FileConfigParam.EnumTypeMateriel.TQ_TL2_DROITE
                optDiagExterne.Checked = Not optDiagInterne.Checked
            Else
                ' Otherwise, including when the value is Nothing, the controls go back to no
                ' rotation, no swap and internal diagnostics.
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
            ' Checks run in order and return at the first difference found.
            If chkPermuteEcran.Checked <> _configAfficheur.IsPermute Then
                Return True
            ElseIf chkRotation180EcranInterne.Checked <> _configAfficheur.Rotation180EcranInterne Then
                Return True
            ElseIf chkRotation180EcranExterne.Checked <> _configAfficheur.Rotation180EcranExterne Then
                Return True
            ElseIf optDiagInterne.Checked AndAlso _configAfficheur.Diagnostic <> FileConfigAfficheur.EnumEcran.INTERNE Then
                Return True
            ElseIf optDiagExterne.Checked AndAlso _configAfficheur.Diagnostic <> FileConfigAfficheur.EnumEcran.EXTERNE Then
                Return True
            ElseIf numTempsAffichageConfig.Value <> _configAfficheur.TempsAffichageConfig Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Public Function ChargeConfig(ByVal config As FileConfigBase) As Boolean Implements IControlConfig.ChargeConfig
        Dim val As String = ""
        ' The conversion happens before the Try, so a config of another type raises to the caller
        ' instead of setting ErrorMessage.
        Dim configAfficheur As FileConfigAfficheur = config

        Try
            ' Resetting first means a failure midway leaves defaults in the fields not yet
            ' reached. Each val assignment records the parameter being read so the error message
            ' can name it.
            Init()

            '***************************************************************************
            'Remplir les controles avec les données de l'objet de configuration
            '***************************************************************************
            val = "INVERSEOUT=" & configAfficheur.Rotation180EcranExterne
            chkRotation180EcranExterne.Checked = configAfficheur.Rotation180EcranExterne

            val = "INVERSEIN=" & configAfficheur.Rotation180EcranInterne
            chkRotation180EcranInterne.Checked = configAfficheur.Rotation180EcranInterne

            val = "PERMUTE=" & configAfficheur.IsPermute
            chkPermuteEcran.Checked = configAfficheur.IsPermute

            val = "DIAGNOSTIC=" & configAfficheur.Diagnostic
            optDiagInterne.Checked = configAfficheur.Diagnostic = FileConfigAfficheur.EnumEcran.INTERNE
            optDiagExterne.Checked = Not optDiagInterne.Checked

            ' The stored time is clamped into the field's range; for example, a value below
            ' Minimum displays as Minimum.
            If configAfficheur.TempsAffichageConfig < numTempsAffichageConfig.Minimum Then
                numTempsAffichageConfig.Value = numTempsAffichageConfig.Minimum
            ElseIf configAfficheur.TempsAffichageConfig > numTempsAffichageConfig.Maximum Then
                numTempsAffichageConfig.Value = numTempsAffichageConfig.Maximum
            Else
                numTempsAffichageConfig.Value = configAfficheur.TempsAffichageConfig
            End If
            ' Kept only after every field has loaded.
            _configAfficheur = configAfficheur
            Return True
        Catch ex As Exception
            _ErrorMessage = "Erreur de format de données sur le paramètre " & val & vbCrLf & vbCrLf & ex.Message
            ' Cleared so a later GetConfig builds a fresh object.
            _configAfficheur = Nothing
            Return False
        End Try
    End Function

    Public Function GetConfig() As FileConfigBase Implements IControlConfig.GetConfig
        Try
            ' With no loaded object, a new one is created so the result still reflects the
            ' controls.
            If _configAfficheur Is Nothing Then _configAfficheur = New FileConfigAfficheur()

            _configAfficheur.IsPermute = chkPermuteEcran.Checked
            ' Diagnostics are set to EXTERNE only when that option is checked, otherwise to
            ' INTERNE.
            _configAfficheur.Diagnostic = IIf(optDiagExterne.Checked, FileConfigAfficheur.EnumEcran.EXTERNE, FileConfigAfficheur.EnumEcran.INTERNE)
            _configAfficheur.Rotation180EcranInterne = chkRotation180EcranInterne.Checked
            _configAfficheur.Rotation180EcranExterne = chkRotation180EcranExterne.Checked
            _configAfficheur.TempsAffichageConfig = numTempsAffichageConfig.Value
        Catch
        End Try

        ' Errors while copying are swallowed, so the returned object may be only partly updated.
        Return _configAfficheur
    End Function

    Public Sub Init() Implements IControlConfig.Init
        chkPermuteEcran.Checked = False
        chkRotation180EcranInterne.Checked = False
        chkRotation180EcranExterne.Checked = False
        optDiagInterne.Checked = True
        numTempsAffichageConfig.Value = 0
    End Sub

    ''' <summary>
    ''' Input is always accepted.
    ''' </summary>
    Public Function IsSaisieValide() As Boolean Implements IControlConfig.IsSaisieValide
        Return True
    End Function

End Class
