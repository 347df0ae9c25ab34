''' <summary>
''' Wraps serial pass-through frames, code T/C, that carry traffic for a printer or a card reader on
''' a numbered port. When sending, GetBytes uses the printer's byte list if a printer is set,
''' otherwise the reader's bytes, and an empty array if neither is set. The Commande constructor
''' decodes a received T/C frame, with byte 0 as the port number. If byte 1 is 2 and byte 2 is 108
''' or 66, it builds a reader and stops. Otherwise, a frame of exactly 7 bytes starting port, 16, 15
''' builds a printer whose status comes from bytes 3 to 6. The read-only properties show which of
''' the two was set.
''' </summary>
Public Class COMTransparent
    Inherits Commande

    Enum EnumSousFonction
        LECTEUR_LORDALIN
        IMPRIMANTE
    End Enum

    Private _NumCom As Short
    Private _Imprimante As TG2460 = Nothing
    Private _LecteurLordalin As LecteurLordalin = Nothing

    Sub New(ByVal numCom As Integer, imprimante As TG2460)
        Me._NumCom = numCom
        Me._Imprimante = imprimante
    End Sub

    Sub New(ByVal numCom As Integer, lecteur As LecteurLordalin)
        Me._NumCom = numCom
        Me._LecteurLordalin = lecteur
    End Sub

    Protected Friend Sub New(ByVal c As Commande)
        If (c.CfReceive = "T" AndAlso c.CsfReceive = "C") Then
            'une com
            If (c.GetMessageBytes.Count > 0) Then
                Me._NumCom = c.GetMessageBytes(0)
            End If

            'un lecteur
            If (c.GetMessageBytes.Count > 2) AndAlso (c.GetMessageBytes(1) = 2) Then
                If (c.GetMessageBytes(2) = 108) OrElse (c.GetMessageBytes(2) = 66) Then
                    Me._LecteurLordalin = New LecteurLordalin(c)
                    Me._LecteurLordalin.NumCOM = c.GetMessageBytes(0)
                    Exit Sub
                End If
            End If

            'un imprimante
            If (c.GetMessageBytes.Count = 7) AndAlso (c.GetMessageBytes(1) = 16 AndAlso c.GetMessageBytes(2) = 15) Then
                Me._Imprimante = New TG2460(c.GetMessageBytes(0))
                Me._Imprimante.Status = New TG2460.StatusTG2460(c.GetMessageBytes.GetRange(3, 4))
            End If
        End If
    End Sub

    Public ReadOnly Property NumCom As Short
        Get
            Return _NumCom
        End Get
    End Property

    Public ReadOnly Property Imprimante As TG2460
        Get
            Return _Imprimante
        End Get
    End Property

    Public ReadOnly Property Lecteur As LecteurLordalin
        Get
            Return _LecteurLordalin
        End Get
    End Property

    Public Overrides Function GetBytes() As Byte()

        If _Imprimante IsNot Nothing Then
            Return GetDatas("T"c, "C"c, _Imprimante.ListBytes.ToArray)
        ElseIf _LecteurLordalin IsNot Nothing Then
            Return Me.GetDatas("T"c, "C"c, _LecteurLordalin.GetBytesLecteur(True))
        End If

        Return New Byte() {}
    End Function
End Class
