''' <summary>
''' Accumulates a printer byte sequence. Every method appends in call order, and nothing is sent
''' here.
''' </summary>
Public Class TG2460

    Private _listBytes As List(Of Byte)
    Private _Status As StatusTG2460

    ''' <summary>
    ''' numCom = numéro de commande : 0 à 99
    ''' </summary>
    Public Sub New(numCom As Byte)
        _listBytes = New List(Of Byte)

        ' The command number goes first, ahead of the ESC sequences. The 0 to 99 range is not
        ' checked.
        _listBytes.Add(numCom)
        ' ESC @ resets the printer settings, so it must come before the settings below or it
        ' would undo them.
        _listBytes.AddRange({27, 64})           ' Initialisation de l'imprimante
        _listBytes.AddRange({27, 82, 0})        ' Jeux de caractéres USA 
        ' Table 19 must stay matched with code page 858, which AddText uses to encode text.
        _listBytes.AddRange({27, 116, 19})      ' Table de caractéres ISO Latin 1 – 858 avec le signe Euro
        _listBytes.AddRange({27, 193, 49})      ' Largeur des points = 0,10 mm  
        _listBytes.AddRange({27, 33, 1})        ' Font B (9x24 définie à l’initialisation)  
    End Sub


#Region "Properties"

    ''' <summary>
    ''' Returns the live list, so changes made by callers alter the buffer.
    ''' </summary>
    Public ReadOnly Property ListBytes As List(Of Byte)
        Get
            Return _listBytes
        End Get
    End Property

    ''' <summary>
    ''' Status de l'imprimante
    ''' </summary>
    Public Property Status As StatusTG2460
        Get
            Return _Status
        End Get
        Set(value As StatusTG2460)
            _Status = value
        End Set
    End Property


#End Region


#Region "Fonctions"

    ''' <summary>
    ''' Retourne l'état de l'imprimante
    ''' </summary>
    Public Sub GetEtat()
        ' Only appends the status request (DLE EOT). Nothing is read back here.
        _listBytes.AddRange({16, 4, 20})
    End Sub

    ''' <summary>
    ''' Ajout d'un texte à imprimer
    ''' </summary>
    ''' <param name="text">texte à ajouter</param>
    Public Sub AddText(text As String)
        ' Characters missing from code page 858 are replaced by the encoder's fallback "?".
        _listBytes.AddRange(System.Text.Encoding.GetEncoding(858).GetBytes(text))
    End Sub

    ''' <summary>
    ''' Alignement à gauche
    ''' </summary>
    Public Sub AlignLeft()
        ' The third byte is ASCII '0'; '1' centres and '2' right-aligns. It applies to lines
        ' printed after it.
        _listBytes.AddRange({27, 97, 48})
    End Sub

    ''' <summary>
    ''' Alignement au centre
    ''' </summary>
    Public Sub AlignCenter()
        _listBytes.AddRange({27, 97, 49})
    End Sub

    ''' <summary>
    ''' Alignement à droite
    ''' </summary>
    Public Sub AlignRight()
        _listBytes.AddRange({27, 97, 50})
    End Sub

    ''' <summary>
    ''' Ajout d'une découpe partielle
    ''' </summary>
    Public Sub AddCoupePartielle()
        _listBytes.AddRange({28, 192, 52})
    End Sub

    ''' <summary>
    ''' Ajout d'une découpe totale
    ''' </summary>
    Public Sub AddCoupeTotale()
        _listBytes.AddRange({27, 105})
    End Sub

    ''' <summary>
    ''' Met le format des lettres en double (format B – 18 x48 points)  à partir de maintenant et jusqu’à l’arrêt.
    ''' </summary>
    Public Sub SetFontDoubleOn()
        ' 17 is 0x11: the high nibble doubles the width and the low nibble doubles the height.
        _listBytes.AddRange({29, 33, 17})
    End Sub

    ''' <summary>
    ''' Arrête le format des lettres en double
    ''' </summary>
    Public Sub SetFontDoubleOff()
        _listBytes.AddRange({29, 33, 0})
    End Sub

    ''' <summary>
    ''' Met le style de caractéres en gras à partir de maintenant et jusqu’à l’arrêt.
    ''' </summary>
    Public Sub SetFontGrasOn()
        _listBytes.AddRange({27, 69, 1})
    End Sub

    ''' <summary>
    ''' Arrête le style de caractéres en gras
    ''' </summary>
    Public Sub SetFontGrasOff()
        _listBytes.AddRange({27, 69, 0})
    End Sub

#End Region


#Region "Class Status"
    ''' <summary>
    ''' Decodes the three status bytes returned by the printer.
    ''' </summary>
    Public Class StatusTG2460

        Private _MessageError As String = ""
        Private _PapierPresent As Boolean = False                  ' Status 1 / bit 0
        Private _PresenceRouleau As Boolean = False                ' Status 1 / bit 2
        Private _PapierPresentEnSortie As Boolean = False          ' Status 1 / bit 5
        Private _ButtonFEEDPressed As Boolean = False              ' Status 2 / bit 5
        Private _ButtonPRINTPressed As Boolean = False             ' Status 2 / bit 6
        Private _BourragePapier As Boolean = False                 ' Status 2 / bit 1
        Private _MoteurEnRotation As Boolean                       ' Status 2 / bit 3


        ''' <summary>
        ''' Reads only bytesStatus(0) to (2). A shorter list throws ArgumentOutOfRangeException.
        ''' </summary>
        Public Sub New(bytesStatus As List(Of Byte))
            ' These two bits are active low: a clear bit means present, so byte 0 = 0 gives
            ' True for both.
            _PapierPresent = (bytesStatus(0) And 1) = 0
            _PresenceRouleau = (bytesStatus(0) And 4) = 0
            ' All the other flags are true when their bit is set.
            _PapierPresentEnSortie = (bytesStatus(0) And 32) = 32
            _ButtonFEEDPressed = (bytesStatus(1) And 32) = 32
            _ButtonPRINTPressed = (bytesStatus(1) And 64) = 64
            _BourragePapier = (bytesStatus(1) And 2) = 2
            _MoteurEnRotation = (bytesStatus(1) And 8) = 8

            ' Texts are appended in bit order with no separator. A value of 0 leaves "", and 3
            ' joins the first two texts.
            If (bytesStatus(2) And 1) = 1 Then _MessageError = "Température excessive"
            If (bytesStatus(2) And 2) = 2 Then _MessageError &= "Erreur d'éjection papier après découpe"
            If (bytesStatus(2) And 4) = 4 Then _MessageError &= "Erreur de communication RS232"
            If (bytesStatus(2) And 8) = 8 Then _MessageError &= "Erreur d'alimentation"
            If (bytesStatus(2) And 16) = 16 Then _MessageError &= "TimeOut de réception"
            If (bytesStatus(2) And 32) = 32 Then _MessageError &= "ACK erreur"
            ' This bit of byte 2 is separate from bit 1 of bytesStatus(1), which alone feeds
            ' BourragePapier.
            If (bytesStatus(2) And 64) = 64 Then _MessageError &= "Bourrage papier"
            If (bytesStatus(2) And 128) = 128 Then _MessageError &= "Erreur de calibrage papier"
        End Sub

        Public ReadOnly Property MessageError As String
            Get
                Return _MessageError
            End Get
        End Property

        Public ReadOnly Property PaperPresent As Boolean
            Get
                Return _PapierPresent
            End Get
        End Property

        Public ReadOnly Property PresenceRouleau As Boolean
            Get
                Return _PresenceRouleau
            End Get
        End Property

        Public ReadOnly Property PapierPresentEnSortie As Boolean
            Get
                Return _PapierPresentEnSortie
            End Get
        End Property

        Public ReadOnly Property ButtonFEEDPressed As Boolean
            Get
                Return _ButtonFEEDPressed
            End Get
        End Property

        Public ReadOnly Property ButtonPRINTPressed As Boolean
            Get
                Return _ButtonPRINTPressed
            End Get
        End Property

        Public ReadOnly Property BourragePapier As Boolean
            Get
                Return _BourragePapier
            End Get
        End Property

        Public ReadOnly Property MoteurEnRotation As Boolean
            Get
                Return _MoteurEnRotation
            End Get
        End Property

    End Class

#End Region


End Class
