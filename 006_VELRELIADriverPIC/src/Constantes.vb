''' <summary>
''' Names ASCII control characters as one-character string constants built with Chr, so frames can
''' be assembled by plain string joins. Each constant is the character with the code shown: STX is
''' code 2 and ETX code 3, for example, and ACK and NAK are 6 and 21.
''' </summary>
Public Class Constantes

    Public Const ACK As String = Chr(6)
    Public Const BEL As String = Chr(7)
    Public Const CAN As String = Chr(24)     'ANNULER
    Public Const DC1 As String = Chr(17)
    Public Const DC2 As String = Chr(18)
    Public Const DC3 As String = Chr(19)
    Public Const DC4 As String = Chr(20)
    Public Const EOT As String = Chr(4)
    Public Const ENQ As String = Chr(5)
    Public Const ETX As String = Chr(3)      'FINDE TRAME
    Public Const ESC As String = Chr(27)     'ECHAPE
    Public Const GS As String = Chr(29)      'SEPARATEUR
    Public Const HT As String = Chr(9)
    Public Const NAK As String = Chr(21)
    Public Const NUL As String = Chr(0)
    Public Const SOH As String = Chr(1)      'DEBUT TITRE
    Public Const SO As String = Chr(14)
    Public Const SI As String = Chr(15)
    Public Const STX As String = Chr(2)      'DEBUT DE TEXTE
    Public Const VT As String = Chr(11)      'TABULATION
End Class
