' Builds "K" frames that drive a strip of addressable LEDs: "KD" sets a solid or gradient colour,
' "KA" starts an animation, and "KL" sends either a file or an animation header followed by
' per-LED colours. Each constructor fixes the sub-function and the two frame characters, and
' GetBytes assembles the payload from fixed-width ASCII digits and the colour bytes returned by
' GetDegrade, then wraps it with GetDatas. Colours go out as three bytes per LED, in green, red,
' blue order.
Imports Outils.LedWs
Imports System.Drawing
Public Class LedWs
    Inherits Commande


#Region "Enum"
    ''' <summary>
    ''' Chosen only by the constructor; nothing here changes it afterwards.
    ''' </summary>
    Public Enum EnumSousFonction
        SET_COLOR = &H0
        ANIMATION
        FORMAT_FICHIER
    End Enum
    Public Enum EnumAnimation
        AUCUN = &H0
        CLIGNOTTEMENT
        CHENILLARD_DROIT
        ALLER_RETOUR
        CHENILLARD_GAUCHE
        CROIX
        FLECHE
    End Enum
    ''' <summary>
    ''' ROUGE has no branch of its own in GetDegrade and uses the final default red.
    ''' </summary>
    Public Enum EnumCouleur
        ROUGE = &H0
        VERT
        DEGRADE_ROUGE
        DEGRADE_VERT
        BLEU
        CUSTOM
    End Enum
#End Region

#Region "Variables"
    Private _SousFonction As EnumSousFonction
    Private _ColorDepart As Color
    Private _ColorArrive As Color
    ''' <summary>
    ''' Caller-supplied bytes, sent as they are in CUSTOM mode and taking precedence over the start
    ''' and end colours.
    ''' </summary>
    Private _ColorLeds As List(Of Byte)
    ''' <summary>
    ''' Empty means the payload is built from the settings; otherwise the file content is sent
    ''' instead.
    ''' </summary>
    Private _FileName As String = ""
    ''' <summary>
    ''' Supplies tempoOn and nFois for the animation header.
    ''' </summary>
    Private _InfosSortie As Sortie.InfosSortie
    Private _Animation As EnumAnimation
    Private _Couleur As EnumCouleur
    ''' <summary>
    ''' Each LED adds three bytes to the colour part of the payload.
    ''' </summary>
    Private _NbLED As Integer = 0
    Private _StayOn As Boolean = False
#End Region

#Region "Access"
    Public ReadOnly Property InfosSortie() As Sortie.InfosSortie
        Get
            Return _InfosSortie
        End Get
    End Property
    Public ReadOnly Property Animation() As EnumAnimation
        Get
            Return _Animation
        End Get
    End Property
    Public ReadOnly Property Couleur() As EnumCouleur
        Get
            Return _Couleur
        End Get
    End Property
    Public ReadOnly Property NbLED() As Integer
        Get
            Return _NbLED
        End Get
    End Property
    Public ReadOnly Property StayOn() As Boolean
        Get
            Return _StayOn
        End Get
    End Property
#End Region


#Region "Constructeurs"
    ''' <summary>
    ''' Constructeur dans lequel on instancie la commande pour une envoi de fichier
    ''' </summary>
    ''' <param name="fileName"></param>
    ''' <remarks></remarks>
    Sub New(ByVal fileName As String)
        ' The file's bytes are sent unchanged in a "KL" frame.
        MyBase.New("K"c, "L"c) ' Pour une opération de mise à jour de fichier
        MyBase.Fonction = Commande.EnumFonction.LED_WS

        _SousFonction = EnumSousFonction.FORMAT_FICHIER
        _FileName = fileName
    End Sub
    ''' <summary>
    ''' Constructeur dans lequel on instancie la commande pour une envoi de
    ''' </summary>
    ''' <param name="effet"></param>
    ''' <param name="colorLeds">Liste contenat les couleurs définie par l'utilisateur</param>
    ''' <remarks></remarks>
    Sub New(ByVal effet As EnumAnimation, ByVal colorLeds As List(Of Byte), ByVal infosSortie As Sortie.InfosSortie, ByVal nbLED As Integer, ByVal stayOn As Boolean)
        ' File name stays empty, so GetBytes sends the 11-character header followed by colorLeds.
        MyBase.New("K"c, "L"c) ' Pour une opération de mise à jour de fichier
        MyBase.Fonction = Commande.EnumFonction.LED_WS

        _SousFonction = EnumSousFonction.FORMAT_FICHIER
        _NbLED = nbLED
        _Animation = effet
        _StayOn = stayOn
        _InfosSortie = infosSortie
        _Couleur = EnumCouleur.CUSTOM
        _ColorLeds = colorLeds
    End Sub
    ''' <summary>
    ''' No colour list is given, so CUSTOM mode interpolates from colorDepart to colorArrive over
    ''' nbLED.
    ''' </summary>
    Sub New(ByVal effet As EnumAnimation, ByVal colorDepart As Color, ByVal colorArrive As Color, ByVal infosSortie As Sortie.InfosSortie, ByVal nbLED As Integer, ByVal stayOn As Boolean)
        MyBase.New("K"c, "L"c) ' Pour une opération de mise à jour de fichier
        MyBase.Fonction = Commande.EnumFonction.LED_WS

        _SousFonction = EnumSousFonction.FORMAT_FICHIER
        _NbLED = nbLED
        _Animation = effet
        _StayOn = stayOn
        _InfosSortie = infosSortie
        _ColorDepart = colorDepart
        _ColorArrive = colorArrive
        _Couleur = EnumCouleur.CUSTOM
    End Sub

    ''' <summary>
    ''' Constructeur dans lequel on instancie la commande pour une couleur prédéfini possible ainsi que le nombre de led
    ''' </summary>
    ''' <param name="couleur"></param>
    ''' <param name="nbLED"></param>
    ''' <remarks></remarks>
    Sub New(ByVal couleur As EnumCouleur, ByVal nbLED As Integer)
        ' The payload holds only the colour bytes, three per LED.
        MyBase.New("K"c, "D"c) ' Pour une opération de suivi de tpe 
        MyBase.Fonction = Commande.EnumFonction.LED_WS

        _SousFonction = EnumSousFonction.SET_COLOR
        _Couleur = couleur
        _NbLED = nbLED
    End Sub

    ''' <summary>
    ''' Constructeur dans lequel on instancie la commande pour une couleur prédéfini possible ainsi que le nombre de led
    ''' </summary>
    ''' <param name="effet"></param>
    ''' <remarks></remarks>
    Sub New(ByVal effet As EnumAnimation, ByVal infosSortie As Sortie.InfosSortie, ByVal stayOn As Boolean)
        ' The payload holds only the header; _NbLED stays 0.
        MyBase.New("K"c, "A"c) ' Pour une opération de suivi de tpe 
        MyBase.Fonction = Commande.EnumFonction.LED_WS

        _SousFonction = EnumSousFonction.ANIMATION
        _InfosSortie = infosSortie
        _Animation = effet
        _StayOn = stayOn
    End Sub
#End Region

#Region "Methods"
    Public Overrides Function GetBytes() As Byte()
        Dim cf As Char
        Dim lisDatas As New List(Of Byte)

        Select Case _SousFonction
            ' Header is 2-digit animation, 4-digit tempoOn, 4-digit nFois and a 1-digit flag, e.g.
            ' CHENILLARD_DROIT, 150, 3, stayOn True gives "02015000031"; the "0000" format pads
            ' but never truncates, so larger values widen their field.
            Case EnumSousFonction.ANIMATION 'Pour avoir tout les caractére dans un nombre fixe et pour plus de simplicité dans la programmation on les mets tous sous forme de string
                If Not (IsDBNull(_InfosSortie)) Then
                    Dim strDatas As String
                    strDatas = CInt(_Animation).ToString("00")
                    strDatas &= _InfosSortie.tempoOn.ToString("0000")
                    strDatas &= _InfosSortie.nFois.ToString("0000")
                    strDatas &= IIf(_StayOn, "1", "0")
                    lisDatas.AddRange(System.Text.Encoding.UTF8.GetBytes(strDatas))
                End If
            Case EnumSousFonction.SET_COLOR
                lisDatas.AddRange(GetDegrade())
            Case EnumSousFonction.FORMAT_FICHIER
                ' With no file, the colour bytes are added first and the header is then inserted
                ' in front of them.
                If (_FileName.Equals("")) Then
                    Dim strDatas As String
                    strDatas = CInt(_Animation).ToString("00")
                    strDatas &= _InfosSortie.tempoOn.ToString("0000")
                    strDatas &= _InfosSortie.nFois.ToString("0000")
                    strDatas &= IIf(_StayOn, "1", "0")
                    lisDatas.AddRange(GetDegrade())
                    lisDatas.InsertRange(0, System.Text.Encoding.UTF8.GetBytes(strDatas))

                Else
                    ' File content goes out verbatim, with no header.
                    lisDatas.AddRange(System.IO.File.ReadAllBytes(_FileName))
                End If
        End Select
        ' CfSend and CsfSend are the characters given to the base constructor.
        Return GetDatas(MyBase.CfSend, MyBase.CsfSend, lisDatas.ToArray())
    End Function
    ''' <summary>
    ''' Picks the start and end colours for the mode; VERT and BLEU are single colours at intensity
    ''' 200, and ROUGE or any other value reaches the final line.
    ''' </summary>
    Private Function GetDegrade() As List(Of Byte)
        Select Case _Couleur
            Case EnumCouleur.DEGRADE_ROUGE, EnumCouleur.DEGRADE_VERT, EnumCouleur.CUSTOM
                If (_Couleur = EnumCouleur.DEGRADE_ROUGE) Then
                    Return GetDegrade(Color.FromArgb(255, 0, 0), Color.FromArgb(255, 0, 0), _NbLED)
                ElseIf (_Couleur = EnumCouleur.DEGRADE_VERT) Then
                    ' Gradient from (255,255,0) to (80,255,80).
                    Return GetDegrade(Color.FromArgb(255, 255, 0), Color.FromArgb(80, 255, 80), _NbLED)
                ElseIf (_Couleur = EnumCouleur.CUSTOM) Then
                    If (_ColorLeds Is Nothing OrElse _ColorLeds.Count = 0) Then
                        ' Rebuilding both colours with FromArgb(R, G, B) makes them fully opaque
                        ' ARGB values, so the equality test in GetDegrade compares only their RGB.
                        Return GetDegrade(Color.FromArgb(_ColorDepart.R, _ColorDepart.G, _ColorDepart.B), Color.FromArgb(_ColorArrive.R, _ColorArrive.G, _ColorArrive.B), _NbLED)
                    Else
                        Return _ColorLeds
                    End If
                End If
            Case EnumCouleur.VERT
                Return GetDegrade(Color.FromArgb(0, 200, 0), Color.FromArgb(0, 200, 0), _NbLED)
            Case EnumCouleur.BLEU
                Return GetDegrade(Color.FromArgb(0, 0, 200), Color.FromArgb(0, 0, 200), _NbLED)
        End Select

        Return GetDegrade(Color.FromArgb(200, 0, 0), Color.FromArgb(200, 0, 0), _NbLED)
    End Function

    ''' <summary>
    ''' Per channel, LED i gets start + (end − start) / nbLeds × i, computed in floating point and
    ''' rounded into an Integer, so the last LED stops one step short of endColor; red 200 to 0 over
    ''' 4 LEDs gives 200, 150, 100, 50. nbLeds of 0 or less returns an empty list.
    ''' </summary>
    Public Function GetDegrade(ByVal startColor As Color, ByVal endColor As Color, ByVal nbLeds As Integer) As List(Of Byte)

        Dim lstBytes As New List(Of Byte)
        Dim StartR As Integer = startColor.R, startG As Integer = startColor.G, StartB As Integer = startColor.B
        Dim endR As Integer = endColor.R, endG As Integer = endColor.G, endB As Integer = endColor.B
        Dim relR As Integer = startColor.R, relG As Integer = startColor.G, relB As Integer = startColor.B
        For i = 0 To nbLeds - 1
            ' With equal colours every LED repeats the start values.
            If Not (startColor = endColor) Then
                relR = startR + ((endR - startR) / nbLeds * i)
                relG = startG + ((endG - startG) / nbLeds * i)
                relB = startB + ((endB - startB) / nbLeds * i)
            End If
            ' Bytes go out green, red, blue for each LED.
            lstBytes.Add(relG)
            lstBytes.Add(relR)
            lstBytes.Add(relB)

        Next
        Return lstBytes
    End Function
#End Region
End Class
