''' <summary>
''' Drives one output (relay, LED, backlight, buzzer and so on) under function code "O". The caller
''' picks the output, a mode (fixed, blinking, blinking N times or timed) and an InfosSortie holding
''' that mode's values. GetBytes chooses the sub-code letter and encodes those values as uppercase
''' hex text for GetDatas.
''' </summary>
Public Class Sortie
    Inherits Commande

    Private _InfosSortie As InfosSortie
    Private _SousFonction As EnumSousFonction
    Private _TypeSortie As EnumTypeSortie

    Public Sub New(typeSortie As EnumTypeSortie, sousFonction As EnumSousFonction, infosSortie As InfosSortie)
        MyBase.New("O")
        Fonction = EnumFonction.SORTIE
        _TypeSortie = typeSortie
        _InfosSortie = infosSortie
        _SousFonction = sousFonction
    End Sub

    Public ReadOnly Property TypeSortie As EnumTypeSortie
        Get
            Return _TypeSortie
        End Get
    End Property

    Public Overrides Function GetBytes() As Byte()
        Dim message As String = ""
        Dim cs As Char = "0"
        ' Each mode sets the letter F, C, N or T. Each payload starts with the output's enum index
        ' as two hex digits.
        Select Case _SousFonction
            Case EnumSousFonction.FIXE
                cs = "F"
                ' FIXE sends the type then a state digit, so LED_ROUGE (2) ON gives "021".
                message = Hex(Me._TypeSortie).PadLeft(2, "0")
                message &= CType(_InfosSortie.etat, Integer)
            Case EnumSousFonction.CLIGNOTEMENT
                cs = "C"
                message = Hex(Me._TypeSortie).PadLeft(2, "0")
                ' Delays take four hex digits, so LED_VERTE (1) with 500 and 250 gives
                ' "0101F400FA". PadLeft never truncates, so values above FFFF widen the field.
                message &= Hex(_InfosSortie.tempoOn).PadLeft(4, "0")
                message &= Hex(_InfosSortie.tempoOff).PadLeft(4, "0")
            Case EnumSousFonction.CLIGNOTEMENT_N
                cs = "N"
                message = Hex(_TypeSortie).PadLeft(2, "0")
                message &= Hex(_InfosSortie.tempoOn).PadLeft(4, "0")
                message &= Hex(_InfosSortie.tempoOff).PadLeft(4, "0")
                message &= Hex(_InfosSortie.nFois).PadLeft(4, "0")
            Case EnumSousFonction.TEMPORISE
                cs = "T"
                message = Hex(_TypeSortie).PadLeft(2, "0")
                ' TEMPORISE sends the type, the state digit and a four-digit delay, so BUZZER (9)
                ' ON for 30 gives "091001E".
                message &= CType(_InfosSortie.etat, Integer)
                message &= Hex(_InfosSortie.tempo).PadLeft(4, "0")
        End Select
        Return Me.GetDatas("O", cs, System.Text.Encoding.Default.GetBytes(message))
    End Function

    Public Enum EnumSousFonction
        FIXE
        CLIGNOTEMENT
        CLIGNOTEMENT_N
        TEMPORISE
    End Enum

    ''' <summary>
    ''' Member order fixes the index sent, so reordering or inserting members changes which output
    ''' is addressed.
    ''' </summary>
    Public Enum EnumTypeSortie
        RELAI_B
        LED_VERTE
        LED_ROUGE
        LED_JAUNE
        RETRO_ECLAIRAGE_EXT
        PELVITEC
        FLECHE_VERTE
        RETRO_ECLAIRAGE_INT
        RELAI_A
        BUZZER
    End Enum

    ''' <summary>
    ''' Structure donnant les infos de la sortie sauf le type de la sortie
    ''' </summary>
    Public Structure InfosSortie
        ''' <summary>
        ''' Which fields are read depends on the mode. Fields a constructor does not set stay zero.
        ''' </summary>
        Public tempoOn, tempoOff, tempo, nFois As Integer
        Public etat As EnumOnOff
        Public Enum EnumOnOff
            [OFF]
            [ON]
        End Enum

        Public Sub New(etat As EnumOnOff)
            Me.etat = etat
        End Sub

        Public Sub New(etat As EnumOnOff, tempo As Integer)
            Me.etat = etat
            Me.tempo = tempo
        End Sub

        Public Sub New(tempsOn As Integer, tempsOff As Integer, nFois As Integer)
            Me.tempoOn = tempsOn
            Me.tempoOff = tempsOff
            Me.nFois = nFois
        End Sub

        Public Sub New(tempsOn As Integer, tempsOff As Integer)
            Me.tempoOn = tempsOn
            Me.tempoOff = tempsOff
        End Sub
    End Structure

End Class
