' Reads and writes the param.ini settings of a unit: the application and equipment it runs, the
' relay delay and relay letter for each COM and BP input, and the battery, LED, buzzer and
' strip-brightness settings. ReadConfig and SaveConfig can first point the file path at a
' directory, then pass lines to or from FileConfigBase. ReadFileConfig parses key=value lines into
' the private fields, and GetDataToSave writes the same keys back. Equipment and type fields start
' at -1; when _materiel is still -1 after parsing, ReadFileConfig derives application, equipment
' and type from the legacy FONCTIONNEMENT or TS_FONCTIONNEMENT code. Properties only expose the
' fields, so a change reaches the file only through SaveConfig.
Imports VELRELIA.Global

Public Class FileConfigParam
    Inherits FileConfigBase

    ''' <summary>
    ''' Passed to the base constructor, and joined to a directory by ReadConfig and SaveConfig.
    ''' </summary>
    Public Const FILE_CONFIG_PARAM As String = "param.ini"

    ''' <summary>
    ''' ReadFileConfig compares a variable of this type numerically against both these values and
    ''' EnumTSFonctionnement values, so renumbering either enum changes which derivation branch
    ''' runs.
    ''' </summary>
    Public Enum EnumFonctionnement
        RIEN = 0
        ACCES = 1
        DAP = 2
        TOURNIQUET = 3
        TOURNIQUET2 = 4
    End Enum

    ''' <summary>
    ''' Implicit values run from 0 (AUCUN) to 9 (B1000_GAUCHE_TQ). Some equal EnumFonctionnement
    ''' values (ACCES=2 equals DAP, DAP=3 equals TOURNIQUET), and the FONCTIONNEMENT mapping in
    ''' ReadFileConfig depends on this overlap.
    ''' </summary>
    Public Enum EnumTSFonctionnement
        AUCUN
        BORNE_RESERV
        ACCES
        DAP
        SELF
        TOURNIQUET
        B1000_DROITE
        B1000_GAUCHE
        B1000_DROITE_TQ
        B1000_GAUCHE_TQ
    End Enum

    ''' <summary>
    ''' Values run from 0 to 6. The -1 that _materiel starts with lies outside this range and marks
    ''' equipment not yet read. Values are saved as numbers and Enum.Parse accepts numeric text, so
    ''' DAPX is written as "5" and read back as DAPX.
    ''' </summary>
    Public Enum EnumMateriel
        AUCUN = 0
        BORNE_MURALE
        B1000X_DROITE
        B1000X_GAUCHE
        TOURNIQUET
        DAPX
        DAP_IPG
    End Enum

    ''' <summary>
    ''' Values run from 0 to 5. On save, TQ_VELRELIA and TQ_TR49x produce FONCTIONNEMENT=TOURNIQUET,
    ''' and the two TL2 values produce TOURNIQUET2.
    ''' </summary>
    Public Enum EnumTypeMateriel
        AUCUN
        TQ_VELRELIA
        TQ_TR49x
        TQ_SANS_RETOUR
        TQ_TL2_DROITE
        TQ_TL2_GAUCHE
    End Enum

    Sub New()
        Me.New("")
    End Sub

    Sub New(ByVal ip As String)
        MyBase.New(FILE_CONFIG_PARAM, ip)

    End Sub

    ''' <summary>
    ''' The field is the Appli enum but the property is String, so Get and Set convert implicitly
    ''' through the enum's number. The setter therefore needs numeric text, like the value written
    ''' on the APPLI line.
    ''' </summary>
    Private _appli As VELRELIA.Global.Appli = VELRELIA.Global.Appli.Self
    Public Property Appli As String
        Get
            Return _appli
        End Get
        Set(ByVal value As String)
            _appli = value
        End Set
    End Property

    Private _batterie As Boolean = False
    Public Property Batterie As Boolean
        Get
            Return _batterie
        End Get
        Set(ByVal value As Boolean)
            _batterie = value
        End Set
    End Property

    Private _ledEtat As Boolean = False
    Public Property LedEtat As Boolean
        Get
            Return _ledEtat
        End Get
        Set(ByVal value As Boolean)
            _ledEtat = value
        End Set
    End Property

    Private _buzzer As Boolean
    Public Property Buzzer As Boolean
        Get
            Return _buzzer
        End Get
        Set(ByVal value As Boolean)
            _buzzer = value
        End Set
    End Property

    ''' <summary>
    ''' Kept when the file has no BANDEAU_LUMINOSITE line.
    ''' </summary>
    Private _bandeauLuminosite As Integer = 50
    Public Property BandeauLuminosite As Integer
        Get
            Return _bandeauLuminosite
        End Get
        Set(ByVal value As Integer)
            _bandeauLuminosite = value
        End Set
    End Property

    ''' <summary>
    ''' -1 is the "not read" marker that triggers the legacy derivation at the end of
    ''' ReadFileConfig.
    ''' </summary>
    Private _materiel As EnumMateriel = CType(-1, EnumMateriel)
    Public Property Materiel As EnumMateriel
        Get
            Return _materiel
        End Get
        Set(ByVal value As EnumMateriel)
            _materiel = value
        End Set
    End Property

    ''' <summary>
    ''' Each of the twelve relay delays defaults to 3000 and keeps that value when its
    ''' TEMPO_..._ACCES key is absent.
    ''' </summary>
    Private _tempoCom1RelaiAAcces As Integer = 3000
    Public Property TempoCom1RelaiAAcces As Integer
        Get
            Return _tempoCom1RelaiAAcces
        End Get
        Set(ByVal value As Integer)
            _tempoCom1RelaiAAcces = value
        End Set
    End Property

    Private _tempoCom1RelaiBAcces As Integer = 3000
    Public Property TempoCom1RelaiBAcces As Integer
        Get
            Return _tempoCom1RelaiBAcces
        End Get
        Set(ByVal value As Integer)
            _tempoCom1RelaiBAcces = value
        End Set
    End Property

    Private _tempoCom2RelaiAAcces As Integer = 3000
    Public Property TempoCom2RelaiAAcces As Integer
        Get
            Return _tempoCom2RelaiAAcces
        End Get
        Set(ByVal value As Integer)
            _tempoCom2RelaiAAcces = value
        End Set
    End Property

    Private _tempoCom2RelaiBAcces As Integer = 3000
    Public Property TempoCom2RelaiBAcces As Integer
        Get
            Return _tempoCom2RelaiBAcces
        End Get
        Set(ByVal value As Integer)
            _tempoCom2RelaiBAcces = value
        End Set
    End Property

    Private _tempoCom3RelaiAAcces As Integer = 3000
    Public Property TempoCom3RelaiAAcces As Integer
        Get
            Return _tempoCom3RelaiAAcces
        End Get
        Set(ByVal value As Integer)
            _tempoCom3RelaiAAcces = value
        End Set
    End Property

    Private _tempoCom3RelaiBAcces As Integer = 3000
    Public Property TempoCom3RelaiBAcces As Integer
        Get
            Return _tempoCom3RelaiBAcces
        End Get
        Set(ByVal value As Integer)
            _tempoCom3RelaiBAcces = value
        End Set
    End Property

    Private _tempoCom4RelaiAAcces As Integer = 3000
    Public Property TempoCom4RelaiAAcces As Integer
        Get
            Return _tempoCom4RelaiAAcces
        End Get
        Set(ByVal value As Integer)
            _tempoCom4RelaiAAcces = value
        End Set
    End Property

    Private _tempoCom4RelaiBAcces As Integer = 3000
    Public Property TempoCom4RelaiBAcces As Integer
        Get
            Return _tempoCom4RelaiBAcces
        End Get
        Set(ByVal value As Integer)
            _tempoCom4RelaiBAcces = value
        End Set
    End Property

    Private _tempoBp1RelaiAAcces As Integer = 3000
    Public Property TempoBp1RelaiAAcces As Integer
        Get
            Return _tempoBp1RelaiAAcces
        End Get
        Set(ByVal value As Integer)
            _tempoBp1RelaiAAcces = value
        End Set
    End Property

    Private _tempoBp1RelaiBAcces As Integer = 3000
    Public Property TempoBp1RelaiBAcces As Integer
        Get
            Return _tempoBp1RelaiBAcces
        End Get
        Set(ByVal value As Integer)
            _tempoBp1RelaiBAcces = value
        End Set
    End Property

    Private _tempoBp2RelaiAAcces As Integer = 3000
    Public Property TempoBp2RelaiAAcces As Integer
        Get
            Return _tempoBp2RelaiAAcces
        End Get
        Set(ByVal value As Integer)
            _tempoBp2RelaiAAcces = value
        End Set
    End Property

    Private _tempoBp2RelaiBAcces As Integer = 3000
    Public Property TempoBp2RelaiBAcces As Integer
        Get
            Return _tempoBp2RelaiBAcces
        End Get
        Set(ByVal value As Integer)
            _tempoBp2RelaiBAcces = value
        End Set
    End Property

    ''' <summary>
    ''' Also starts at -1 but is never tested. If the file has TS_MATERIEL without TS_TYPE_MATERIEL,
    ''' it stays -1 and GetDataToSave writes "-1".
    ''' </summary>
    Private _typeMateriel As EnumTypeMateriel = CType(-1, EnumTypeMateriel)
    Public Property TypeMateriel As EnumTypeMateriel
        Get
            Return _typeMateriel
        End Get
        Set(ByVal value As EnumTypeMateriel)
            _typeMateriel = value
        End Set
    End Property

    ''' <summary>
    ''' Each relay letter defaults to 'A'. Reading keeps the first character of the trimmed value.
    ''' </summary>
    Private _Com1RelaiAcces As Char = "A"c
    Public Property Com1RelaiAcces As Char
        Get
            Return _Com1RelaiAcces
        End Get
        Set(ByVal value As Char)
            _Com1RelaiAcces = value
        End Set
    End Property

    Private _Com2RelaiAcces As Char = "A"c
    Public Property Com2RelaiAcces As Char
        Get
            Return _Com2RelaiAcces
        End Get
        Set(ByVal value As Char)
            _Com2RelaiAcces = value
        End Set
    End Property

    Private _Com3RelaiAcces As Char = "A"c
    Public Property Com3RelaiAcces As Char
        Get
            Return _Com3RelaiAcces
        End Get
        Set(ByVal value As Char)
            _Com3RelaiAcces = value
        End Set
    End Property

    Private _Com4RelaiAcces As Char = "A"c
    Public Property Com4RelaiAcces As Char
        Get
            Return _Com4RelaiAcces
        End Get
        Set(ByVal value As Char)
            _Com4RelaiAcces = value
        End Set
    End Property

    Private _Bp1RelaiAcces As Char = "A"c
    Public Property Bp1RelaiAcces As Char
        Get
            Return _Bp1RelaiAcces
        End Get
        Set(ByVal value As Char)
            _Bp1RelaiAcces = value
        End Set
    End Property

    Private _Bp2RelaiAcces As Char = "A"c
    Public Property Bp2RelaiAcces As Char
        Get
            Return _Bp2RelaiAcces
        End Get
        Set(ByVal value As Char)
            _Bp2RelaiAcces = value
        End Set
    End Property


    ''' <summary>
    ''' Neither ReadFileConfig nor GetDataToSave reads or writes this flag, so it does not persist
    ''' in param.ini.
    ''' </summary>
    Private _isIPG As Boolean = False
    Public Property IsIPG As Boolean
        Get
            Return _isIPG
        End Get
        Set(ByVal value As Boolean)
            _isIPG = value
        End Set
    End Property

    ''' <summary>
    ''' A non-empty dir sets FileConfig to dir plus param.ini and adds a backslash only when
    ''' missing, so "C:\cfg" and "C:\cfg\" both give "C:\cfg\param.ini". An empty dir leaves
    ''' FileConfig unchanged.
    ''' </summary>
    Public Function ReadConfig(Optional ByVal dir As String = "") As Boolean

        If Not dir.Equals("") Then
            FileConfig = dir & IIf(dir.EndsWith("\"), "", "\") & FILE_CONFIG_PARAM
        End If

        Return ReadFileConfig()
    End Function

    ''' <summary>
    ''' Uses the same path rule as ReadConfig, then gives the base the whole text built by
    ''' GetDataToSave.
    ''' </summary>
    Public Sub SaveConfig(Optional ByVal dir As String = "")

        If Not dir.Equals("") Then
            FileConfig = dir & IIf(dir.EndsWith("\"), "", "\") & FILE_CONFIG_PARAM
        End If

        MyBase.SaveConfig(GetDataToSave())
    End Sub

    ''' <summary>
    ''' Returns False only when the base returns no lines, and True otherwise. Text that CInt or
    ''' Enum.Parse rejects raises instead of returning False.
    ''' </summary>
    Private Function ReadFileConfig() As Boolean

        ' Not initialised, so it is 0 (RIEN) when neither FONCTIONNEMENT nor TS_FONCTIONNEMENT
        ' appears. When several such lines appear, the last one wins.
        Dim fonctionnement As EnumFonctionnement

        Dim data = MyBase.ReadConfig()

        ' An empty file leaves every field as it was and skips the derivation.
        If (data.Length = 0) Then Return False

        For Each line In data

            ' The line splits on every '='. A line without '=', or with a value that contains '=',
            ' gives other than two parts and is ignored.
            Dim values = line.Split("=")

            If (values.Length <> 2) Then

            Else

                ' The key is uppercased but not trimmed, so "batterie=1" matches but "BATTERIE =
                ' 1" does not. Values are compared case-sensitively.
                Select Case values(0).ToUpper

                    Case "FONCTIONNEMENT"
                        ' OrElse keeps "AUCUN", which EnumFonctionnement lacks, away from
                        ' Enum.Parse. "RIEN" parses to 0 and also becomes ACCES (1), which the
                        ' derivation maps to BORNE_MURALE.
                        If values(1).Equals("AUCUN") OrElse System.Enum.Parse(GetType(EnumFonctionnement), values(1)) = EnumFonctionnement.RIEN Then
                            fonctionnement = EnumFonctionnement.ACCES
                        ElseIf values(1).Equals("TOURNIQUET2") Then
                            ' Stores 5. "TOURNIQUET" goes to the Else branch and also gives
                            ' EnumTSFonctionnement.TOURNIQUET (5), so both names derive TOURNIQUET
                            ' equipment with TQ_TR49x.
                            fonctionnement = EnumTSFonctionnement.TOURNIQUET
                        Else
                            ' Worked numbers: "ACCES" gives 2, which equals EnumFonctionnement.DAP
                            ' and maps to Acces. "DAP" gives 3, which equals
                            ' EnumFonctionnement.TOURNIQUET and maps to DAPX. Both reproduce what
                            ' GetDataToSave wrote.
                            fonctionnement = System.Enum.Parse(GetType(EnumTSFonctionnement), values(1))
                        End If

                    Case "TS_FONCTIONNEMENT"
                        ' The parsed number goes straight into the derivation. B1000_GAUCHE_TQ
                        ' gives 9, which becomes B1000X_GAUCHE with TQ_TR49x. ACCES gives 2, which
                        ' matches EnumFonctionnement.DAP.
                        fonctionnement = System.Enum.Parse(GetType(EnumTSFonctionnement), values(1))

                    Case "APPLI"
                        ' The derivation below replaces this value whenever _materiel is still -1.
                        _appli = CInt(values(1))

                    Case "TS_MATERIEL"
                        ' Takes either a name or a number. A saved "-1" keeps the marker, so the
                        ' derivation runs again.
                        _materiel = System.Enum.Parse(GetType(EnumMateriel), values(1))

                    Case "TS_TYPE_MATERIEL"
                        _typeMateriel = System.Enum.Parse(GetType(EnumTypeMateriel), values(1))

                    Case "TEMPO_COM1_RELA_ACCES"
                        _tempoCom1RelaiAAcces = CInt(values(1))

                    Case "TEMPO_COM1_RELB_ACCES"
                        _tempoCom1RelaiBAcces = CInt(values(1))

                    Case "TEMPO_COM2_RELA_ACCES"
                        _tempoCom2RelaiAAcces = CInt(values(1))

                    Case "TEMPO_COM2_RELB_ACCES"
                        _tempoCom2RelaiBAcces = CInt(values(1))

                    Case "TEMPO_COM3_RELA_ACCES"
                        _tempoCom3RelaiAAcces = CInt(values(1))

                    Case "TEMPO_COM4_RELB_ACCES"
                        _tempoCom4RelaiBAcces = CInt(values(1))

                    Case "TEMPO_COM4_RELA_ACCES"
                        _tempoCom4RelaiAAcces = CInt(values(1))

                    Case "TEMPO_COM3_RELB_ACCES"
                        _tempoCom3RelaiBAcces = CInt(values(1))

                    Case "TEMPO_BP1_RELA_ACCES"
                        _tempoBp1RelaiAAcces = CInt(values(1))

                    Case "TEMPO_BP1_RELB_ACCES"
                        _tempoBp1RelaiBAcces = CInt(values(1))

                    Case "TEMPO_BP2_RELA_ACCES"
                        _tempoBp2RelaiAAcces = CInt(values(1))

                    Case "TEMPO_BP2_RELB_ACCES"
                        _tempoBp2RelaiBAcces = CInt(values(1))


                    Case "COM1_RELAIS_ACCES"
                        ' The implicit String to Char conversion keeps the first character, so " B
                        ' " stores 'B'.
                        _Com1RelaiAcces = values(1).Trim
                    Case "COM2_RELAIS_ACCES"
                        _Com2RelaiAcces = values(1).Trim
                    Case "COM3_RELAIS_ACCES"
                        _Com3RelaiAcces = values(1).Trim
                    Case "COM4_RELAIS_ACCES"
                        _Com4RelaiAcces = values(1).Trim
                    Case "BP1_RELAIS_ACCES"
                        _Bp1RelaiAcces = values(1).Trim
                    Case "BP2_RELAIS_ACCES"
                        _Bp2RelaiAcces = values(1).Trim

                    Case "BATTERIE"
                        ' Only the exact text "1" gives True; "true" or " 1" give False. BUZZER
                        ' follows the same rule.
                        _batterie = values(1) = "1"

                    Case "LED_ETAT"
                        _ledEtat = False

                    Case "BUZZER"
                        _buzzer = values(1) = "1"

                    Case "BANDEAU_LUMINOSITE"
                        ' The trimmed text converts implicitly to Integer, and non-numeric text
                        ' raises.
                        _bandeauLuminosite = values(1).Trim

                End Select
            End If

        Next

        ' Runs only while _materiel is still -1: no TS_MATERIEL line, or one saved as -1. A second
        ' read on the same instance keeps the earlier equipment and skips this block. Every branch
        ' overwrites _appli, including any value read from APPLI.
        If (_materiel = CType(-1, EnumMateriel)) Then
            ' TOURNIQUET is 3 here, which FONCTIONNEMENT=DAP produces through
            ' EnumTSFonctionnement.DAP, so it gives DAPX equipment.
            If (fonctionnement = EnumFonctionnement.TOURNIQUET) Then
                _appli = VELRELIA.Global.Appli.Self
                _materiel = EnumMateriel.DAPX
                _typeMateriel = EnumTypeMateriel.AUCUN
            ElseIf (fonctionnement = EnumFonctionnement.DAP) Then
                ' Reached with 2, from FONCTIONNEMENT=ACCES or TS_FONCTIONNEMENT=ACCES.
                _appli = VELRELIA.Global.Appli.Acces
                _materiel = EnumMateriel.AUCUN
                _typeMateriel = EnumTypeMateriel.AUCUN
            ElseIf (fonctionnement = EnumFonctionnement.RIEN) OrElse (fonctionnement = EnumFonctionnement.ACCES) Then
                ' Reached with 0 (no code read, or TS AUCUN) or with 1 (FONCTIONNEMENT RIEN or
                ' AUCUN, or TS BORNE_RESERV).
                _appli = VELRELIA.Global.Appli.Acces
                _materiel = EnumMateriel.BORNE_MURALE
                _typeMateriel = EnumTypeMateriel.AUCUN
            ElseIf (fonctionnement = EnumTSFonctionnement.B1000_DROITE) Then
                _appli = VELRELIA.Global.Appli.Self
                _materiel = EnumMateriel.B1000X_DROITE
                _typeMateriel = EnumTypeMateriel.AUCUN
            ElseIf (fonctionnement = EnumTSFonctionnement.B1000_GAUCHE) Then
                _appli = VELRELIA.Global.Appli.Self
                _materiel = EnumMateriel.B1000X_GAUCHE
                _typeMateriel = EnumTypeMateriel.AUCUN
            ElseIf (fonctionnement = EnumTSFonctionnement.B1000_DROITE_TQ) Then
                ' The _TQ variants (8 and 9) keep the B1000X side and add TQ_TR49x as the type.
                _appli = VELRELIA.Global.Appli.Self
                _materiel = EnumMateriel.B1000X_DROITE
                _typeMateriel = EnumTypeMateriel.TQ_TR49x
            ElseIf (fonctionnement = EnumTSFonctionnement.B1000_GAUCHE_TQ) Then
                _appli = VELRELIA.Global.Appli.Self
                _materiel = EnumMateriel.B1000X_GAUCHE
                _typeMateriel = EnumTypeMateriel.TQ_TR49x
            ElseIf (fonctionnement = EnumTSFonctionnement.TOURNIQUET) Then
                ' Value 5 comes from TOURNIQUET, TOURNIQUET2 or TS TOURNIQUET. The type is
                ' TQ_TR49x in every case, even though TL2 types are saved as TOURNIQUET2.
                _appli = VELRELIA.Global.Appli.Self
                _materiel = EnumMateriel.TOURNIQUET
                _typeMateriel = EnumTypeMateriel.TQ_TR49x
            End If
        End If

        ' Any other value, such as 4 from TS SELF, matches no branch: equipment and type stay -1
        ' and True is still returned.
        Return True

    End Function

    ''' <summary>
    ''' Branch order sets precedence. Acces or TQ_SANS_RETOUR writes ACCES even when
    ''' the equipment is DAPX. Each name is chosen so the legacy mapping in ReadFileConfig gives
    ''' back the same application.
    ''' </summary>
    Private Function GetDataToSave() As String

        Dim sb As New System.Text.StringBuilder

        ' TS_MATERIEL is always written below, so a later read uses it and skips the
        ' FONCTIONNEMENT mapping unless the value written is -1.
        If (_appli = VELRELIA.Global.Appli.Acces OrElse _typeMateriel = EnumTypeMateriel.TQ_SANS_RETOUR) Then
            sb.AppendLine("FONCTIONNEMENT=ACCES")
        ElseIf (_materiel = EnumMateriel.DAPX) Then
            sb.AppendLine("FONCTIONNEMENT=DAP")
        ElseIf (_typeMateriel = EnumTypeMateriel.TQ_VELRELIA OrElse _typeMateriel = EnumTypeMateriel.TQ_TR49x) Then
            sb.AppendLine("FONCTIONNEMENT=TOURNIQUET")
        ElseIf (_typeMateriel = EnumTypeMateriel.TQ_TL2_DROITE OrElse _typeMateriel = EnumTypeMateriel.TQ_TL2_GAUCHE) Then
            sb.AppendLine("FONCTIONNEMENT=TOURNIQUET2")
        Else
            sb.AppendLine("FONCTIONNEMENT=RIEN")
        End If

        ' Concatenating an enum writes its number, so DAPX gives "TS_MATERIEL=5". ReadFileConfig
        ' reads these numbers back through CInt and Enum.Parse.
        sb.AppendLine("APPLI=" & _appli)
        sb.AppendLine("TS_MATERIEL=" & _materiel)
        sb.AppendLine("TS_TYPE_MATERIEL=" & _typeMateriel)
        ' Each key must match its Select Case label in ReadFileConfig exactly, or the value falls
        ' back to its default on the next read.
        sb.AppendLine("TEMPO_COM1_RELA_ACCES=" & _tempoCom1RelaiAAcces.ToString)
        sb.AppendLine("TEMPO_COM1_RELB_ACCES=" & _tempoCom1RelaiBAcces.ToString)
        sb.AppendLine("TEMPO_COM2_RELA_ACCES=" & _tempoCom2RelaiAAcces.ToString)
        sb.AppendLine("TEMPO_COM2_RELB_ACCES=" & _tempoCom2RelaiBAcces.ToString)
        sb.AppendLine("TEMPO_COM3_RELA_ACCES=" & _tempoCom3RelaiAAcces.ToString)
        sb.AppendLine("TEMPO_COM3_RELB_ACCES=" & _tempoCom3RelaiBAcces.ToString)
        sb.AppendLine("TEMPO_COM4_RELA_ACCES=" & _tempoCom4RelaiAAcces.ToString)
        sb.AppendLine("TEMPO_COM4_RELB_ACCES=" & _tempoCom4RelaiBAcces.ToString)
        sb.AppendLine("TEMPO_BP1_RELA_ACCES=" & _tempoBp1RelaiAAcces.ToString)
        sb.AppendLine("TEMPO_BP1_RELB_ACCES=" & _tempoBp1RelaiBAcces.ToString)
        sb.AppendLine("TEMPO_BP2_RELA_ACCES=" & _tempoBp2RelaiAAcces.ToString)
        sb.AppendLine("TEMPO_BP2_RELB_ACCES=" & _tempoBp2RelaiBAcces.ToString)
        sb.AppendLine("COM1_RELAIS_ACCES=" & _Com1RelaiAcces)
        sb.AppendLine("COM2_RELAIS_ACCES=" & _Com2RelaiAcces)
        sb.AppendLine("COM3_RELAIS_ACCES=" & _Com3RelaiAcces)
        sb.AppendLine("COM4_RELAIS_ACCES=" & _Com4RelaiAcces)
        sb.AppendLine("BP1_RELAIS_ACCES=" & _Bp1RelaiAcces)
        sb.AppendLine("BP2_RELAIS_ACCES=" & _Bp2RelaiAcces)
        ' Writes 1 or 0, matching the "=1" test used when reading.
        sb.AppendLine("BATTERIE=" & IIf(_batterie, "1", "0"))
        sb.AppendLine("LED_ETAT=" & IIf(_ledEtat, "1", "0"))
        sb.AppendLine("BUZZER=" & IIf(_buzzer, "1", "0"))
        ' Writes the integer as text, which ReadFileConfig converts back after trimming.
        sb.AppendLine("BANDEAU_LUMINOSITE=" & _bandeauLuminosite)

        Return sb.ToString
    End Function

End Class
