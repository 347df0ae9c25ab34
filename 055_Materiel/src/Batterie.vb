' Queries the battery state and decodes the reply. The parameterless constructor builds a request
' for the full voltage-and-state report, and GetBytes sends only a sub-function letter with no
' data. The constructor taking a received Commande decodes a reply. Single-flag replies set one
' Boolean from the first character, while the "i" reply carries a fixed 23-character layout with
' four voltages and three flags. Voltages are kept as text with the decimal point turned into a
' comma, and they stay "00,00" when that reply is absent or too short.
Imports System.Text

''' <summary>
''' Commande Batterie
''' </summary>
Public Class Batterie : Inherits Commande
    ''' <summary>
    ''' Sous Fonction Batterie : Tension et état, présence de la batterie, batterie faible et fonctionnement sur batterie
    ''' </summary>
    Public Enum EnumSousFonction
        TENSION_ET_ETAT
        PRESENTE
        BATTERIE_FAIBLE
        FONCTIONNEMENT_SUR_BATTERIE
    End Enum

    Private _Presente As Boolean = False
    Private _BatterieFaible As Boolean = False
    Private _FonctionnementSurBatterie As Boolean = False

    ''' <summary>
    ''' These are the values returned when no full "i" reply has been decoded.
    ''' </summary>
    Private _TensionBatterie As String = "00,00"
    Private _TensionBatterie1 As String = "00,00"
    Private _TensionBatterie2 As String = "00,00"
    Private _TensionAlim As String = "00,00"
    Public ReadOnly Property Presente() As Boolean
        Get
            Return _Presente
        End Get
    End Property

    ''' <summary>
    ''' Retourne si la batterie est faible
    ''' </summary>
    Public ReadOnly Property BatterieFaible() As Boolean
        Get
            Return _BatterieFaible
        End Get
    End Property
    Public ReadOnly Property FonctionnementSurBatterie() As Boolean
        Get
            Return _FonctionnementSurBatterie
        End Get
    End Property

    ''' <summary>
    ''' Retourne la tension présente aux bornes de la batterie 
    ''' </summary>
    Public ReadOnly Property TensionBatterie() As String
        Get
            Return _TensionBatterie
        End Get
    End Property

    Public ReadOnly Property TensionBatterie1() As String
        Get
            Return _TensionBatterie1
        End Get
    End Property

    Public ReadOnly Property TensionBatterie2() As String
        Get
            Return _TensionBatterie2
        End Get
    End Property

    Public ReadOnly Property TensionAlim() As String
        Get
            Return _TensionAlim
        End Get
    End Property

    Private _SousFonction As EnumSousFonction
    Public ReadOnly Property SousFonction() As EnumSousFonction
        Get
            Return _SousFonction
        End Get
    End Property
    ''' <summary>
    ''' Création de la commande Batterie
    ''' </summary>
    Public Sub New()
        MyBase.New("B"c)
        Fonction = EnumFonction.BATTERIE
        _SousFonction = EnumSousFonction.TENSION_ET_ETAT
    End Sub

    Protected Friend Sub New(ByVal c As Commande)


        c.Fonction = EnumFonction.BATTERIE
        If c.GetMessage.Length > 0 Then
            ' Both upper-case and lower-case "B" replies are accepted, and the message is already
            ' known to be non-empty, so Substring(0, 1) cannot fail.
            If c.CfReceive = "b" OrElse c.CfReceive = "B" Then
                ' An unknown sub-function leaves _SousFonction at its default, TENSION_ET_ETAT,
                ' the first enum member.
                Select Case c.CsfReceive
                    Case "P"c
                        _Presente = (c.GetMessage.Substring(0, 1).Equals("1"))
                        _SousFonction = EnumSousFonction.PRESENTE

                    Case "C"c
                        _BatterieFaible = (c.GetMessage.Substring(0, 1).Equals("1"))
                        _SousFonction = EnumSousFonction.BATTERIE_FAIBLE

                    Case "B"c
                        _FonctionnementSurBatterie = (c.GetMessage.Substring(0, 1).Equals("1"))
                        _SousFonction = EnumSousFonction.FONCTIONNEMENT_SUR_BATTERIE

                    Case "i"c
                        _SousFonction = EnumSousFonction.TENSION_ET_ETAT
                        ' Layout: char 0 present, 1-5 battery, 6-10 battery 1, 11-15 battery 2,
                        ' 16-20 supply, 21 on battery, 22 onward low. For example,
                        ' "112.5012.4012.6024.0001" gives present, "12,50", "12,40", "12,60",
                        ' "24,00", not on battery, and low.
                        If c.GetMessage.Length >= 23 Then
                            _Presente = (c.GetMessage.Substring(0, 1).Equals("1"))
                            _TensionBatterie = c.GetMessage.Substring(1, 5).Replace(".", ",")
                            _TensionBatterie1 = c.GetMessage.Substring(6, 5).Replace(".", ",")
                            _TensionBatterie2 = c.GetMessage.Substring(11, 5).Replace(".", ",")
                            _TensionAlim = c.GetMessage.Substring(16, 5).Replace(".", ",")
                            _FonctionnementSurBatterie = (c.GetMessage.Substring(21, 1).Equals("1"))
                            ' Takes the whole tail from position 22, so any characters after the
                            ' flag make the comparison false.
                            _BatterieFaible = (c.GetMessage.Substring(22).Equals("1"))
                        End If
                End Select
            End If
        End If
    End Sub

    Public Overrides Function GetBytes() As Byte()
        Dim data As String = ""
        Dim sf As Char = Nothing
        Select Case _SousFonction
            Case EnumSousFonction.PRESENTE
                sf = "P"c

            Case EnumSousFonction.BATTERIE_FAIBLE
                sf = "C"c
            Case EnumSousFonction.FONCTIONNEMENT_SUR_BATTERIE
                sf = "B"c
            Case EnumSousFonction.TENSION_ET_ETAT
                ' The request uses capital "I", while the reply constructor decodes the voltage
                ' layout only under lower-case "i".
                sf = "I"c
        End Select
        ' The data is always empty, so only the two letters carry the request.
        Return GetDatas("B"c, sf, Encoding.Default.GetBytes(data))
    End Function

End Class
