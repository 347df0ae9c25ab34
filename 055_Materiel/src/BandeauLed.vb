' Encodes a colour command for an LED strip. The on colour goes first as three character codes,
' then the fields for the chosen sub-function, and the frame is sent with the letter F, P, T, C or
' N. Timings come from the Sortie.InfosSortie passed in and are written as hexadecimal padded to
' four digits.
Imports System.Text

Public Class BandeauLed : Inherits Commande
    Private _InfosSortie As Sortie.InfosSortie

    Public Enum EnumSousFonction
        FIXE
        CLIGNOTEMENT
        CLIGNOTEMENT_N
        TEMPORISE
        ''' <summary>
        ''' Allumage permanent
        ''' </summary>
        PERMANENT
    End Enum
    Private _SousFonction As EnumSousFonction

    Private _ColorOn As System.Drawing.Color
    Private _ColorOff As System.Drawing.Color

    Public Sub New(ByVal colorOn As System.Drawing.Color, ByVal sousFonction As EnumSousFonction, ByVal infosSortie As Sortie.InfosSortie)
        ' The off colour defaults to black; it is used only by the two blinking modes.
        Me.New(colorOn, System.Drawing.Color.FromArgb(0, 0, 0), sousFonction, infosSortie)
    End Sub

    Public Sub New(ByVal colorOn As System.Drawing.Color, ByVal colorOff As System.Drawing.Color, ByVal sousFonction As EnumSousFonction, ByVal infosSortie As Sortie.InfosSortie)
        MyBase.New("L"c)
        Fonction = EnumFonction.BANDEAU_LED


        _ColorOn = colorOn
        _ColorOff = colorOff
        _SousFonction = sousFonction
        _InfosSortie = infosSortie
    End Sub

    Public Overrides Function GetBytes() As Byte()
        Dim sf As Char = Nothing
        ' Each colour component becomes the character whose code is that byte, so red 255,0,0
        ' gives three characters with codes 255, 0 and 0.
        Dim data As String = Convert.ToChar(_ColorOn.R)
        data &= Convert.ToChar(_ColorOn.G)
        data &= Convert.ToChar(_ColorOn.B)

        Select Case _SousFonction
            Case EnumSousFonction.FIXE
                sf = "F"c

            Case EnumSousFonction.PERMANENT
                sf = "P"c

            Case EnumSousFonction.TEMPORISE
                sf = "T"c
                ' etat is written as decimal digits, then tempo as hexadecimal padded to four
                ' digits, so 300 gives "012C".
                data &= CInt(_InfosSortie.etat)
                data &= Hex(_InfosSortie.tempo).PadLeft(4, "0"c)

            ' Both blink modes send the off colour, the on time and the off time; the counted mode
            ' also appends nFois.
            Case EnumSousFonction.CLIGNOTEMENT, EnumSousFonction.CLIGNOTEMENT_N
                data &= Convert.ToChar(_ColorOff.R)
                data &= Convert.ToChar(_ColorOff.G)
                data &= Convert.ToChar(_ColorOff.B)
                data &= Hex(_InfosSortie.tempoOn).PadLeft(4, "0"c)
                data &= Hex(_InfosSortie.tempoOff).PadLeft(4, "0"c)
                Select Case _SousFonction
                    Case EnumSousFonction.CLIGNOTEMENT
                        sf = "C"c
                    Case EnumSousFonction.CLIGNOTEMENT_N
                        sf = "N"c

                        data &= Hex(_InfosSortie.nFois).PadLeft(4, "0"c)
                End Select
        End Select
        Return GetDatas("L"c, sf, Encoding.Default.GetBytes(data))
    End Function

End Class
