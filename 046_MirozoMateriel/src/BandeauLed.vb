' Builds the LED strip frame under code L. The sub-function letter comes from the display mode,
' and mode-specific timing fields follow the on colour. Each colour channel travels as one
' character, and the whole string is encoded with the system default encoding.
Imports System.Drawing
Imports System.Text

Public Class BandeauLed
    Inherits Commande

    Private _InfosSortie As Sortie.InfosSortie
    Enum EnumSousFonction
        FIXE
        CLIGNOTEMENT
        CLIGNOTEMENT_N
        TEMPORISE
        PERMANENT
    End Enum
    Private _SousFonction As EnumSousFonction
    Private _ColorOn As Color
    Private _ColorOff As Color

    Public Sub New(colorOn As Color, sousFonction As EnumSousFonction)
        ' The off colour defaults to black and no InfosSortie is given, so only FIXE and PERMANENT
        ' can be encoded from this form.
        MyClass.New(colorOn, Color.FromArgb(0, 0, 0), sousFonction, Nothing)
    End Sub

    Public Sub New(colorOn As Color, sousFonction As EnumSousFonction, infosSortie As Sortie.InfosSortie)
        MyClass.New(colorOn, Color.FromArgb(0, 0, 0), sousFonction, infosSortie)
    End Sub

    Public Sub New(colorOn As Color, colorOff As Color, sousFonction As EnumSousFonction, infosSortie As Sortie.InfosSortie)
        MyBase.New("L"c)
        MyBase.Fonction = EnumFonction.BANDEAU_LED
        _ColorOn = colorOn
        _ColorOff = colorOff
        _SousFonction = sousFonction
        _InfosSortie = infosSortie
    End Sub

    Public Overrides Function GetBytes() As Byte()
        Dim datas As String = ""
        Dim csf As Char
        datas = Convert.ToChar(_ColorOn.R)
        datas += Convert.ToChar(_ColorOn.G)
        datas += Convert.ToChar(_ColorOn.B)

        Select Case _SousFonction
            Case EnumSousFonction.FIXE
                csf = "F"c
            Case EnumSousFonction.PERMANENT
                csf = "P"c
            Case EnumSousFonction.TEMPORISE
                csf = "T"c
                ' TEMPORISE appends the output state and then the delay.
                datas &= _InfosSortie.etat
                ' Times are four hex digits; for example, 500 gives "1F4", padded to "01F4".
                datas += Hex(_InfosSortie.tempo).PadLeft(4, "0")
            ' Blinking sends the off colour, the on time and the off time. CLIGNOTEMENT_N also
            ' appends the repeat count.
            Case EnumSousFonction.CLIGNOTEMENT, EnumSousFonction.CLIGNOTEMENT_N
                datas += Convert.ToChar(_ColorOff.R)
                datas += Convert.ToChar(_ColorOff.G)
                datas += Convert.ToChar(_ColorOff.B)
                datas += Hex(_InfosSortie.tempoOn).PadLeft(4, "0")
                datas += Hex(_InfosSortie.tempoOff).PadLeft(4, "0")
                Select Case _SousFonction
                    Case EnumSousFonction.CLIGNOTEMENT
                        csf = "C"c
                    Case EnumSousFonction.CLIGNOTEMENT_N
                        csf = "N"c
                        datas += Hex(_InfosSortie.nFois).PadLeft(4, "0")
                End Select
        End Select

        Return GetDatas("L"c, csf, Encoding.Default.GetBytes(datas))
    End Function
End Class
