' Holds the settings kept in param.ini and converts them to and from its KEY=VALUE lines, using
' FileConfigBase for the FileConfig path and for the raw read and write. ReadConfig can first
' point the path at a folder. It then parses each line into the private fields. When no
' TS_MATERIEL value was read, it works out the application, hardware and hardware type from the
' FONCTIONNEMENT or TS_FONCTIONNEMENT value. SaveConfig goes the other way: GetDataToSave rebuilds
' a FONCTIONNEMENT line from the current fields and writes every field as text, and the public
' properties expose those same fields between the two calls.
Imports VELRELIA.Global
Imports System.Text

Public Class FileConfigParam
    Inherits FileConfigBase

    ''' <summary>
    ''' File name passed to the base constructor and appended to any folder given to ReadConfig or
    ''' SaveConfig.
    ''' </summary>
    Public Const FILE_CONFIG_PARAM As String = "param.ini"

    ''' <summary>
    ''' Values run from RIEN=0 to TOURNIQUET2=4. ReadFileConfig stores EnumTSFonctionnement values
    ''' in a variable of this type and compares them by number, so EnumTSFonctionnement.ACCES (2)
    ''' equals DAP here and EnumTSFonctionnement.DAP (3) equals TOURNIQUET here.
    ''' </summary>
    Enum EnumFonctionnement
        RIEN
        ACCES
        DAP
        TOURNIQUET
        TOURNIQUET2
    End Enum

    Enum EnumTypeMateriel
        AUCUN
        TQ_VELRELIA
        TQ_TR49x
        TQ_SANS_RETOUR
        TQ_TL2_DROITE
        TQ_TL2_GAUCHE
    End Enum

    ''' <summary>
    ''' TS_MATERIEL is saved as this enum's number and parsed back with Enum.Parse, which accepts
    ''' numeric text, so renumbering the members changes what existing files mean.
    ''' </summary>
    Enum EnumMateriel
        AUCUN
        BORNE_MURALE
        B1000X_DROITE
        B1000X_GAUCHE
        TOURNIQUET
        DAPX
        DAP_IPG
    End Enum

    ''' <summary>
    ''' Numbered from AUCUN=0 to B1000_GAUCHE_TQ=9. Values 6 to 9 select the B1000X cases of the
    ''' fallback in ReadFileConfig, while SELF (4) matches none of its branches.
    ''' </summary>
    Enum EnumTSFonctionnement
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

#Region "Private members"
    ''' <summary>
    ''' Kept as the enum; the Appli property exposes it as numeric text.
    ''' </summary>
    Private _appli As VELRELIA.Global.Appli = VELRELIA.Global.Appli.AC1000ETH
    Private _batterie As Boolean = False
    Private _ledEtat As Boolean = False
    Private _buzzer As Boolean
    Private _bandeauLuminosite As Integer = 50
    ''' <summary>
    ''' -1 is not a member of EnumMateriel and marks that no TS_MATERIEL line has been read, which
    ''' triggers the derivation at the end of ReadFileConfig. After a read sets it, a second
    ''' ReadConfig on the same instance skips that derivation unless the file itself holds -1.
    ''' </summary>
    Private _materiel As EnumMateriel = -1
    Private _tempoCom1RelaiAAcces As Integer = 3000
    Private _tempoCom1RelaiBAcces As Integer = 3000
    Private _tempoCom2RelaiAAcces As Integer = 3000
    Private _tempoCom2RelaiBAcces As Integer = 3000
    Private _tempoCom3RelaiAAcces As Integer = 3000
    Private _tempoCom3RelaiBAcces As Integer = 3000
    Private _tempoCom4RelaiAAcces As Integer = 3000
    Private _tempoCom4RelaiBAcces As Integer = 3000
    Private _tempoBp1RelaiAAcces As Integer = 3000
    Private _tempoBp1RelaiBAcces As Integer = 3000
    Private _tempoBp2RelaiAAcces As Integer = 3000
    Private _tempoBp2RelaiBAcces As Integer = 3000
    ''' <summary>
    ''' Uses the same -1 marker, but nothing tests it. It is saved as -1 when neither a
    ''' TS_TYPE_MATERIEL line nor a fallback branch set it.
    ''' </summary>
    Private _typeMateriel As EnumTypeMateriel = -1
    ''' <summary>
    ''' Each relay letter is read back as the first character of its trimmed value.
    ''' </summary>
    Private _Com1RelaiAcces As Char = "A"
    Private _Com2RelaiAcces As Char = "A"
    Private _Com3RelaiAcces As Char = "A"
    Private _Com4RelaiAcces As Char = "A"
    Private _Bp1RelaiAcces As Char = "A"
    Private _Bp2RelaiAcces As Char = "A"
    Private _isIPG As Boolean = False
#End Region

#Region "Public properties"
    ''' <summary>
    ''' A string wrapper over the enum. Reading yields its number as text, and setting needs text
    ''' that CInt can convert, such as the digits written on the APPLI line; other text raises a
    ''' conversion error.
    ''' </summary>
    Public Property Appli() As String
        Get
            Return CInt(_appli)
        End Get
        Set(ByVal value As String)
            _appli = CInt(value)
        End Set
    End Property

    Public Property Batterie() As Boolean
        Get
            Return _batterie
        End Get
        Set(ByVal value As Boolean)
            _batterie = value
        End Set
    End Property

    Public Property LedEtat() As Boolean
        Get
            Return _ledEtat
        End Get
        Set(ByVal value As Boolean)
            _ledEtat = value
        End Set
    End Property

    Public Property Buzzer() As Boolean
        Get
            Return _buzzer
        End Get
        Set(ByVal value As Boolean)
            _buzzer = value
        End Set
    End Property

    Public Property BandeauLuminosite() As Integer
        Get
            Return _bandeauLuminosite
        End Get
        Set(ByVal value As Integer)
            _bandeauLuminosite = value
        End Set
    End Property

    Public Property Materiel() As EnumMateriel
        Get
            Return _materiel
        End Get
        Set(ByVal value As EnumMateriel)
            _materiel = value
        End Set
    End Property

    Public Property TempoCom1RelaiAAcces() As Integer
        Get
            Return _tempoCom1RelaiAAcces
        End Get
        Set(ByVal value As Integer)
            _tempoCom1RelaiAAcces = value
        End Set
    End Property

    Public Property TempoCom1RelaiBAcces() As Integer
        Get
            Return _tempoCom1RelaiBAcces
        End Get
        Set(ByVal value As Integer)
            _tempoCom1RelaiBAcces = value
        End Set
    End Property

    Public Property TempoCom2RelaiAAcces() As Integer
        Get
            Return _tempoCom2RelaiAAcces
        End Get
        Set(ByVal value As Integer)
            _tempoCom2RelaiAAcces = value
        End Set
    End Property

    Public Property TempoCom2RelaiBAcces() As Integer
        Get
            Return _tempoCom2RelaiBAcces
        End Get
        Set(ByVal value As Integer)
            _tempoCom2RelaiBAcces = value
        End Set
    End Property

    Public Property TempoCom3RelaiAAcces() As Integer
        Get
            Return _tempoCom3RelaiAAcces
        End Get
        Set(ByVal value As Integer)
            _tempoCom3RelaiAAcces = value
        End Set
    End Property

    Public Property TempoCom3RelaiBAcces() As Integer
        Get
            Return _tempoCom3RelaiBAcces
        End Get
        Set(ByVal value As Integer)
            _tempoCom3RelaiBAcces = value
        End Set
    End Property

    Public Property TempoCom4RelaiAAcces() As Integer
        Get
            Return _tempoCom4RelaiAAcces
        End Get
        Set(ByVal value As Integer)
            _tempoCom4RelaiAAcces = value
        End Set
    End Property

    Public Property TempoCom4RelaiBAcces() As Integer
        Get
            Return _tempoCom4RelaiBAcces
        End Get
        Set(ByVal value As Integer)
            _tempoCom4RelaiBAcces = value
        End Set
    End Property

    Public Property TempoBp1RelaiAAcces() As Integer
        Get
            Return _tempoBp1RelaiAAcces
        End Get
        Set(ByVal value As Integer)
            _tempoBp1RelaiAAcces = value
        End Set
    End Property

    Public Property TempoBp1RelaiBAcces() As Integer
        Get
            Return _tempoBp1RelaiBAcces
        End Get
        Set(ByVal value As Integer)
            _tempoBp1RelaiBAcces = value
        End Set
    End Property

    Public Property TempoBp2RelaiAAcces() As Integer
        Get
            Return _tempoBp2RelaiAAcces
        End Get
        Set(ByVal value As Integer)
            _tempoBp2RelaiAAcces = value
        End Set
    End Property

    Public Property TempoBp2RelaiBAcces() As Integer
        Get
            Return _tempoBp2RelaiBAcces
        End Get
        Set(ByVal value As Integer)
            _tempoBp2RelaiBAcces = value
        End Set
    End Property

    Public Property TypeMateriel() As EnumTypeMateriel
        Get
            Return _typeMateriel
        End Get
        Set(ByVal value As EnumTypeMateriel)
            _typeMateriel = value
        End Set
    End Property

    Public Property Com1RelaiAcces() As Char
        Get
            Return _Com1RelaiAcces
        End Get
        Set(ByVal value As Char)
            _Com1RelaiAcces = value
        End Set
    End Property

    Public Property Com2RelaiAcces() As Char
        Get
            Return _Com2RelaiAcces
        End Get
        Set(ByVal value As Char)
            _Com2RelaiAcces = value
        End Set
    End Property

    Public Property Com3RelaiAcces() As Char
        Get
            Return _Com3RelaiAcces
        End Get
        Set(ByVal value As Char)
            _Com3RelaiAcces = value
        End Set
    End Property

    Public Property Com4RelaiAcces() As Char
        Get
            Return _Com4RelaiAcces
        End Get
        Set(ByVal value As Char)
            _Com4RelaiAcces = value
        End Set
    End Property

    Public Property Bp1RelaiAcces() As Char
        Get
            Return _Bp1RelaiAcces
        End Get
        Set(ByVal value As Char)
            _Bp1RelaiAcces = value
        End Set
    End Property

    Public Property Bp2RelaiAcces() As Char
        Get
            Return _Bp2RelaiAcces
        End Get
        Set(ByVal value As Char)
            _Bp2RelaiAcces = value
        End Set
    End Property

    Public Property IsIPG() As Boolean
        Get
            Return _isIPG
        End Get
        Set(ByVal value As Boolean)
            _isIPG = value
        End Set
    End Property
#End Region

    Public Sub New()
        ' Passes an empty ip to the other constructor.
        MyClass.New("")
    End Sub

    Public Sub New(ByVal ip As String)
        ' Hands the fixed file name and the ip to FileConfigBase.
        MyBase.new(FILE_CONFIG_PARAM, ip)
    End Sub

    Public Overloads Function ReadConfig(Optional ByVal dir As String = "") As Boolean
        ' A non-empty folder replaces FileConfig with folder\param.ini, and the backslash is added
        ' only if it is missing, so "C:\cfg" and "C:\cfg\" both give "C:\cfg\param.ini". An empty
        ' folder keeps the current FileConfig.
        If Not dir.Equals("") Then _
            FileConfig = dir & IIf(dir.EndsWith("\"), "", "\") & FILE_CONFIG_PARAM
        Return ReadFileConfig()
    End Function

    Public Overloads Sub SaveConfig(Optional ByVal dir As String = "")
        ' Uses the same path rule as ReadConfig, then hands the text built by GetDataToSave to the
        ' base SaveConfig.
        If Not dir.Equals("") Then _
            FileConfig = dir & IIf(dir.EndsWith("\"), "", "\") & FILE_CONFIG_PARAM
        MyBase.SaveConfig(GetDataToSave)
    End Sub

    ''' <summary>
    ''' Returns False only when the base read yields no lines. Unknown keys are ignored, and a
    ''' repeated key keeps its last value. FONCTIONNEMENT and TS_FONCTIONNEMENT write one shared
    ''' variable, so whichever comes later in the file wins.
    ''' </summary>
    Private Function ReadFileConfig() As Boolean
        ' Starts at 0 (RIEN), so a file with neither key falls into the RIEN/ACCES branch of the
        ' fallback.
        Dim fonctionnement As EnumFonctionnement
        Dim conf() As String
        Dim confs() As String = MyBase.ReadConfig()

        If confs.Length = 0 Then Return False

        For Each s As String In confs
            ' Only lines with exactly one "=" are used, so a value containing "=" is skipped. The
            ' key is upper-cased but not trimmed, so "APPLI =3" matches no case.
            conf = s.Split(New Char() {"="c})
            If conf.Length = 2 Then
                Select Case conf(0).ToUpper
                    Case "FONCTIONNEMENT"
                        ' AUCUN is tested first so that OrElse skips Enum.Parse, which throws on a
                        ' name EnumFonctionnement lacks. Both AUCUN and RIEN become ACCES (1).
                        If conf(1).Equals("AUCUN") OrElse _
                           [Enum].Parse(GetType(EnumFonctionnement), conf(1)) = EnumFonctionnement.RIEN Then
                            fonctionnement = EnumFonctionnement.ACCES
                        ElseIf conf(1).Equals("TOURNIQUET2") Then
                            ' TOURNIQUET2 is stored as EnumTSFonctionnement.TOURNIQUET (5) so that
                            ' it reaches the same fallback branch as TOURNIQUET.
                            fonctionnement = EnumTSFonctionnement.TOURNIQUET
                        Else
                            ' Here the value has already parsed as an EnumFonctionnement name and
                            ' is renumbered through EnumTSFonctionnement. "DAP" becomes 3, which
                            ' the fallback matches as EnumFonctionnement.TOURNIQUET and maps to
                            ' DAPX. "ACCES" becomes 2 and lands in the DAP branch, and
                            ' "TOURNIQUET" becomes 5.
                            fonctionnement = [Enum].Parse(GetType(EnumTSFonctionnement), conf(1))
                        End If
                    Case "TS_FONCTIONNEMENT"
                        ' Parsed directly, so its numbers reach the fallback unchanged. For
                        ' example, B1000_DROITE_TQ (8) gives B1000X_DROITE with TQ_TR49x, and
                        ' ACCES (2) takes the DAP branch.
                        fonctionnement = [Enum].Parse(GetType(EnumTSFonctionnement), conf(1))
                    Case "APPLI"
                        ' Overwritten by the fallback when TS_MATERIEL is absent, since the
                        ' fallback runs after the loop.
                        _appli = CInt(conf(1))
                    Case "TS_MATERIEL"
                        ' Enum.Parse accepts the numeric text that GetDataToSave writes as well as
                        ' member names.
                        _materiel = [Enum].Parse(GetType(EnumMateriel), conf(1))
                    Case "TS_TYPE_MATERIEL"
                        _typeMateriel = [Enum].Parse(GetType(EnumTypeMateriel), conf(1))
                    Case "TEMPO_COM1_RELA_ACCES"
                        _tempoCom1RelaiAAcces = CInt(conf(1))
                    Case "TEMPO_COM1_RELB_ACCES"
                        _tempoCom1RelaiBAcces = CInt(conf(1))
                    Case "TEMPO_COM2_RELA_ACCES"
                        _tempoCom2RelaiAAcces = CInt(conf(1))
                    Case "TEMPO_COM2_RELB_ACCES"
                        _tempoCom2RelaiBAcces = CInt(conf(1))
                    Case "TEMPO_COM3_RELA_ACCES"
                        _tempoCom3RelaiAAcces = CInt(conf(1))
                    Case "TEMPO_COM4_RELB_ACCES"
                        _tempoCom4RelaiBAcces = CInt(conf(1))
                    Case "TEMPO_COM4_RELA_ACCES"
                        _tempoCom4RelaiAAcces = CInt(conf(1))
                    Case "TEMPO_COM3_RELB_ACCES"
                        _tempoCom3RelaiBAcces = CInt(conf(1))
                    Case "TEMPO_BP1_RELA_ACCES"
                        _tempoBp1RelaiAAcces = CInt(conf(1))
                    Case "TEMPO_BP1_RELB_ACCES"
                        _tempoBp1RelaiBAcces = CInt(conf(1))
                    Case "TEMPO_BP2_RELA_ACCES"
                        _tempoBp2RelaiAAcces = CInt(conf(1))
                    Case "TEMPO_BP2_RELB_ACCES"
                        _tempoBp2RelaiBAcces = CInt(conf(1))

                    Case "COM1_RELAIS_ACCES"
                        ' Trimmed and cut to its first character, so " B " gives "B".
                        _Com1RelaiAcces = CChar(conf(1).Trim)
                    Case "COM2_RELAIS_ACCES"
                        _Com2RelaiAcces = CChar(conf(1).Trim)
                    Case "COM3_RELAIS_ACCES"
                        _Com3RelaiAcces = CChar(conf(1).Trim)
                    Case "COM4_RELAIS_ACCES"
                        _Com4RelaiAcces = CChar(conf(1).Trim)
                    Case "BP1_RELAIS_ACCES"
                        _Bp1RelaiAcces = CChar(conf(1).Trim)
                    Case "BP2_RELAIS_ACCES"
                        _Bp2RelaiAcces = CChar(conf(1).Trim)


                    Case "BATTERIE"
                        ' Only the exact text "1" gives True, matching the 1/0 form GetDataToSave
                        ' writes; "1 " or "true" give False.
                        _batterie = (conf(1) = "1")
                    Case "LED_ETAT"
                        _ledEtat = False
                    Case "BUZZER"
                        _buzzer = (conf(1) = "1")
                    Case "BANDEAU_LUMINOSITE"
                        ' Trimmed here, unlike the timing values above.
                        _bandeauLuminosite = CInt(conf(1).Trim)
                End Select
            End If
        Next

        ' Runs only when no TS_MATERIEL was read. Each branch sets appli, hardware and type
        ' together by comparing the shared variable as a number, and a value matching no branch,
        ' such as SELF (4), leaves all three as they were.
        If _materiel = -1 Then
            If fonctionnement = EnumFonctionnement.TOURNIQUET Then
                ' Value 3, reached by FONCTIONNEMENT=DAP or TS_FONCTIONNEMENT=DAP.
                _appli = VELRELIA.Global.Appli.AC1000ETH
                _materiel = EnumMateriel.DAPX
                _typeMateriel = EnumTypeMateriel.AUCUN
            ElseIf fonctionnement = EnumFonctionnement.DAP Then
                ' Value 2, reached by FONCTIONNEMENT=ACCES or TS_FONCTIONNEMENT=ACCES.
                _appli = VELRELIA.Global.Appli.DAP
                _materiel = EnumMateriel.AUCUN
                _typeMateriel = EnumTypeMateriel.AUCUN
            ElseIf fonctionnement = EnumFonctionnement.RIEN OrElse _
                   fonctionnement = EnumFonctionnement.ACCES Then
                ' Reached by RIEN, AUCUN or no key at all, and by TS_FONCTIONNEMENT=BORNE_RESERV
                ' (1).
                _appli = VELRELIA.Global.Appli.TOURS_ETH2
                _materiel = EnumMateriel.BORNE_MURALE
                _typeMateriel = EnumTypeMateriel.AUCUN
            ElseIf fonctionnement = EnumTSFonctionnement.B1000_DROITE Then
                _appli = VELRELIA.Global.Appli.AC1000ETH
                _materiel = EnumMateriel.B1000X_DROITE
                _typeMateriel = EnumTypeMateriel.AUCUN
            ElseIf fonctionnement = EnumTSFonctionnement.B1000_GAUCHE Then
                _appli = VELRELIA.Global.Appli.AC1000ETH
                _materiel = EnumMateriel.B1000X_GAUCHE
                _typeMateriel = EnumTypeMateriel.AUCUN
            ElseIf fonctionnement = EnumTSFonctionnement.B1000_DROITE_TQ Then
                _appli = VELRELIA.Global.Appli.AC1000ETH
                _materiel = EnumMateriel.B1000X_DROITE
                _typeMateriel = EnumTypeMateriel.TQ_TR49x
            ElseIf fonctionnement = EnumTSFonctionnement.B1000_GAUCHE_TQ Then
                _appli = VELRELIA.Global.Appli.AC1000ETH
                _materiel = EnumMateriel.B1000X_GAUCHE
                _typeMateriel = EnumTypeMateriel.TQ_TR49x
            ElseIf fonctionnement = EnumTSFonctionnement.TOURNIQUET Then
                ' Value 5, reached by FONCTIONNEMENT=TOURNIQUET or TOURNIQUET2, or by
                ' TS_FONCTIONNEMENT=TOURNIQUET.
                _appli = VELRELIA.Global.Appli.AC1000ETH
                _materiel = EnumMateriel.TOURNIQUET
                _typeMateriel = EnumTypeMateriel.TQ_TR49x
            End If
        End If

        ' True even when no key was recognised.
        Return True
    End Function


    ''' <summary>
    ''' The FONCTIONNEMENT tests are ordered. Appli DAP or TQ_SANS_RETOUR yields ACCES before DAPX
    ''' is checked, so DAPX with TQ_SANS_RETOUR still writes ACCES. Read back without TS_MATERIEL,
    ''' ACCES maps to the DAP branch, DAP to DAPX, TOURNIQUET and TOURNIQUET2 to TOURNIQUET, and
    ''' RIEN to BORNE_MURALE.
    ''' </summary>
    Private Function GetDataToSave() As String
        Dim data As New StringBuilder

        If _appli = VELRELIA.Global.Appli.DAP OrElse _
           _typeMateriel = EnumTypeMateriel.TQ_SANS_RETOUR Then
            data.AppendLine("FONCTIONNEMENT=ACCES")
        Else
            If _materiel = EnumMateriel.DAPX Then
                data.AppendLine("FONCTIONNEMENT=DAP")
            Else
                If _typeMateriel = EnumTypeMateriel.TQ_VELRELIA OrElse _
                   _typeMateriel = EnumTypeMateriel.TQ_TR49x Then
                    data.AppendLine("FONCTIONNEMENT=TOURNIQUET")
                Else
                    If _typeMateriel = EnumTypeMateriel.TQ_TL2_DROITE OrElse _
                        _typeMateriel = EnumTypeMateriel.TQ_TL2_GAUCHE Then
                        data.AppendLine("FONCTIONNEMENT=TOURNIQUET2")
                    Else
                        data.AppendLine("FONCTIONNEMENT=RIEN")
                    End If
                End If
            End If
        End If

        ' Enums are written as numbers, which CInt and Enum.Parse read back; a -1 marker is
        ' written as -1.
        data.AppendLine("APPLI=" & CInt(_appli))
        data.AppendLine("TS_MATERIEL=" & CInt(_materiel))
        data.AppendLine("TS_TYPE_MATERIEL=" & CInt(_typeMateriel))

        data.AppendLine("TEMPO_COM1_RELA_ACCES=" & _tempoCom1RelaiAAcces.ToString)
        data.AppendLine("TEMPO_COM1_RELB_ACCES=" & _tempoCom1RelaiBAcces.ToString)
        data.AppendLine("TEMPO_COM2_RELA_ACCES=" & _tempoCom2RelaiAAcces.ToString)
        data.AppendLine("TEMPO_COM2_RELB_ACCES=" & _tempoCom2RelaiBAcces.ToString)
        data.AppendLine("TEMPO_COM3_RELA_ACCES=" & _tempoCom3RelaiAAcces.ToString)
        data.AppendLine("TEMPO_COM3_RELB_ACCES=" & _tempoCom3RelaiBAcces.ToString)

        data.AppendLine("TEMPO_COM4_RELA_ACCES=" & _tempoCom4RelaiAAcces.ToString)
        data.AppendLine("TEMPO_COM4_RELB_ACCES=" & _tempoCom4RelaiBAcces.ToString)

        data.AppendLine("TEMPO_BP1_RELA_ACCES=" & _tempoBp1RelaiAAcces.ToString)
        data.AppendLine("TEMPO_BP1_RELB_ACCES=" & _tempoBp1RelaiBAcces.ToString)
        data.AppendLine("TEMPO_BP2_RELA_ACCES=" & _tempoBp2RelaiAAcces.ToString)
        data.AppendLine("TEMPO_BP2_RELB_ACCES=" & _tempoBp2RelaiBAcces.ToString)

        data.AppendLine("COM1_RELAIS_ACCES=" & _Com1RelaiAcces)
        data.AppendLine("COM2_RELAIS_ACCES=" & _Com2RelaiAcces)
        data.AppendLine("COM3_RELAIS_ACCES=" & _Com3RelaiAcces)
        data.AppendLine("COM4_RELAIS_ACCES=" & _Com4RelaiAcces)
        data.AppendLine("BP1_RELAIS_ACCES=" & _Bp1RelaiAcces)
        data.AppendLine("BP2_RELAIS_ACCES=" & _Bp2RelaiAcces)

        ' Booleans become "1" or "0", the form ReadFileConfig tests for.
        data.AppendLine("BATTERIE=" & IIf(_batterie, "1", "0"))
        data.AppendLine("LED_ETAT=" & IIf(_ledEtat, "1", "0"))
        data.AppendLine("BUZZER=" & IIf(_buzzer, "1", "0"))

        data.AppendLine("BANDEAU_LUMINOSITE=" & _bandeauLuminosite)

        Return data.ToString
    End Function

End Class
