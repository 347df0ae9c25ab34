' Decodes the terminal's reply to an abandon request. After the base status decoding, a 0 at index
' 1 sets Abandon and a 3 clears it.
Imports System
Public Class EMVAbandon
    Inherits EMVBase

#Region "Membres"
    Private _Abandon As Boolean
#End Region

#Region "Propriétés"
    Public ReadOnly Property Abandon() As Boolean
        Get
            Return _Abandon
        End Get
    End Property
#End Region
    Public Sub New(ByVal trame As Byte())
        MyBase.New(trame)
        DecodeTrame(trame)
    End Sub 'New

    Protected Overrides Sub DecodeTrame(ByVal trame() As Byte)

        MyBase.DecodeTrame(trame)
        Dim Ptr As Integer = 1
        Dim StartPtr As Integer = 1
        ' Ptr is the length and StartPtr the index, so this reads one byte at index 1. Any other
        ' value leaves Abandon False and adds no line.
        Dim valeur As String = GetValue(Ptr, StartPtr)

        If valeur = "0" Then
            Message &= "-> Abandon : OK" & vbNewLine
            _Abandon = True
        ElseIf valeur = "3" Then
            Message &= "-> Demande d'abandon non traitée" & vbNewLine
            _Abandon = False
        End If

    End Sub

End Class
