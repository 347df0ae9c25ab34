' Holds the display settings and saves them in aff.ini as KEY=value lines. The settings are screen
' swapping, which screen shows diagnostics, the 180° rotation of each screen and a display time.
' ReadConfig can point FileConfig at a folder before the read. It then parses the lines returned
' by the base class into the private fields. SaveConfig turns the same fields back into lines with
' GetDataToSave and passes the text to the base class. Any key missing from the file keeps the
' value the object already held.
Imports System.Text

''' <summary>
''' Gestion de l'affichage
''' </summary>
Public Class FileConfigAfficheur
    Inherits FileConfigBase

    ''' <summary>
    ''' Liste des écrans
    ''' </summary>
    Public Enum EnumEcran
        INTERNE
        EXTERNE
    End Enum
    Public Const FILE_CONFIG_AFFICHEUR As String = "aff.ini"

    Private _isPermute As Boolean = False
    Private _diagnostic As EnumEcran = EnumEcran.INTERNE
    Private _rotation180EcranInterne As Boolean = False
    Private _rotation180EcranExterne As Boolean = False
    ''' <summary>
    ''' Default of 15, kept when the file has no TPS_START_SCR line.
    ''' </summary>
    Private _tempsAffichageConfig As Integer = 15

    Public Sub New()
        ' An empty ip is passed on to the base constructor along with the file name.
        Me.New("")
    End Sub

    Public Sub New(ip As String)
        MyBase.New(FILE_CONFIG_AFFICHEUR, ip)
    End Sub

    ''' <summary>
    ''' Inversion des ecrans 
    ''' </summary>
    Public Property IsPermute() As Boolean
        Get
            Return _isPermute
        End Get
        Set(value As Boolean)
            _isPermute = value
        End Set
    End Property

    ''' <summary>
    ''' Permet d'afficher sur un écran spécifique la page de diagnostic
    ''' </summary>
    Public Property Diagnostic() As EnumEcran
        Get
            Return _diagnostic
        End Get
        Set(value As EnumEcran)
            _diagnostic = value
        End Set
    End Property

    ''' <summary>
    ''' Rotation de 180° de l'écran interne (Normale->Retournée->Normale)
    ''' </summary>
    Public Property Rotation180EcranInterne() As Boolean
        Get
            Return _rotation180EcranInterne
        End Get
        Set(value As Boolean)
            _rotation180EcranInterne = value
        End Set
    End Property

    ''' <summary>
    ''' Rotation de 180° de l'écran externe (Normale->Retournée->Normale)
    ''' </summary>
    Public Property Rotation180EcranExterne() As Boolean
        Get
            Return _rotation180EcranExterne
        End Get
        Set(value As Boolean)
            _rotation180EcranExterne = value
        End Set
    End Property

    Public Property TempsAffichageConfig As Integer
        Get
            Return _tempsAffichageConfig
        End Get
        Set(value As Integer)
            _tempsAffichageConfig = value
        End Set
    End Property

    ''' <summary>
    ''' Lecture des parametre de l'afficheur
    ''' </summary>
    Public Overloads Function ReadConfig(Optional dir As String = "") As Boolean
        If Not [dir].Equals("") Then
            ' Adds a backslash only when one is missing, so "C:\cfg" and "C:\cfg\" both give
            ' "C:\cfg\aff.ini". An empty dir keeps the current FileConfig.
            FileConfig = [dir] & IIf([dir].EndsWith("\"), "", "\") & FILE_CONFIG_AFFICHEUR
        End If
        Return ReadFileConfig()
    End Function

    ''' <summary>
    ''' Sauvegarde des parametres de l'afficheur
    ''' </summary>
    Public Overloads Sub SaveConfig(Optional dir As String = "")
        If Not [dir].Equals("") Then
            ' Same path rule as ReadConfig, so saving to a folder writes to the file that a read
            ' of that folder would use.
            FileConfig = [dir] & IIf([dir].EndsWith("\"), "", "\") & FILE_CONFIG_AFFICHEUR
        End If
        MyBase.SaveConfig(GetDataToSave())
    End Sub

    ''' <summary>
    ''' Lecture du contenue du fichier
    ''' </summary>
    Private Function ReadFileConfig() As Boolean
        Dim lignes() As String = MyBase.ReadConfig()
        ' When there are no lines, it returns False and leaves every field unchanged.
        If lignes.Length = 0 Then
            Return False
        End If
        For Each ligne As String In lignes
            ' Splits on every '='. A value that itself contains '=' gives more than two parts, and
            ' that line is skipped.
            Dim sections As String() = ligne.Split("="c)
            If sections.Length = 2 Then
                ' Keys match without regard to case. The values "1" and "out" are compared as
                ' written below.
                Select Case sections(0).ToUpper
                    Case "PERMUTE"
                        ' Only the exact text "1" means True; "true", "01" or " 1" all give False.
                        _isPermute = sections(1).Equals("1")
                    Case "DIAGNOSTIC"
                        ' "OUT" in any case selects EXTERNE. Any other value, empty text included,
                        ' selects INTERNE.
                        _diagnostic = IIf(sections(1).ToUpper.Equals("OUT"), EnumEcran.EXTERNE, EnumEcran.INTERNE)
                    Case "INVERSEIN"
                        _rotation180EcranInterne = sections(1).Equals("1")
                    Case "INVERSEOUT"
                        _rotation180EcranExterne = sections(1).Equals("1")
                    Case "TPS_START_SCR"
                        ' Integer.Parse throws on text that is not a whole number, so the
                        ' exception leaves ReadConfig.
                        _tempsAffichageConfig = Integer.Parse(sections(1))
                End Select
            End If
        Next
        ' Returns True even when no known key was found.
        Return True
    End Function

    Private Function GetDataToSave() As String
        Dim sb As New StringBuilder
        ' Writes the same keys and value forms that ReadFileConfig accepts, so saving and then
        ' reading gives back the same settings.
        sb.AppendLine("PERMUTE=" & IIf(_isPermute = True, "1", "0"))
        sb.AppendLine("DIAGNOSTIC=" & IIf(_diagnostic = EnumEcran.EXTERNE, "OUT", "IN"))
        sb.AppendLine("INVERSEIN=" & IIf(_rotation180EcranInterne = True, "1", "0"))
        sb.AppendLine("INVERSEOUT=" & IIf(_rotation180EcranExterne = True, "1", "0"))
        ' The integer is joined as decimal text, for example TPS_START_SCR=15.
        sb.AppendLine("TPS_START_SCR=" & _tempsAffichageConfig)
        Return sb.ToString
    End Function
End Class
