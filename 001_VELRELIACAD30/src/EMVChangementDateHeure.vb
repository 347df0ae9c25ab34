' Decodes the terminal's reply to a date and time change. After the base status decoding, a 0 at
' index 1 sets ChangementPrisEnCompte, and a 3 reports the change as refused, which the message
' ties to a non-empty transaction file.
Imports System
Public Class EMVChangementDateHeure
    Inherits EMVBase

#Region "Membres"
    Private _ChangementPrisEnCompte As Boolean
#End Region

#Region "Propriétés"
    Public ReadOnly Property ChangementPrisEnCompte() As Boolean
        Get
            Return _ChangementPrisEnCompte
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
        ' This reads one byte at index 1, the same byte the base class decoded as module state.
        ' Any other value leaves the flag False and adds no line.
        Dim valeur As String = GetValue(Ptr, StartPtr)

        If valeur = "0" Then
            Message &= "-> Changement Date/Heure : OK" & vbNewLine
            _ChangementPrisEnCompte = True
        ElseIf valeur = "3" Then
            Message &= "-> Changement Date/Heure NON pris en compte (fichier transaction non vide => faire une télécollecte)" & vbNewLine
            _ChangementPrisEnCompte = False
        End If

    End Sub

End Class
