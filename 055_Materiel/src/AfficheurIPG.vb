' Builds a single-frame command for a two-line text display with a status light, sending the port
' number, the light colour and both lines as one UTF-8 payload.
Imports System.Text
''' <summary>
''' Commande Afficheur IPG
''' </summary>
Public Class AfficheurIPG : Inherits Commande
    Private _numCom As Short = 1
    Private _ligne1 As String = "", _ligne2 As String = ""
    ''' <summary>
    ''' Definission des couleurs du voyant de l'afficheur IPG
    ''' </summary>
    Public Enum EnumVoyant As Integer
        AUCUN
        ROUGE
        VERT
    End Enum
    Private _voyant As EnumVoyant

    Public Sub New(ByVal ligne1 As String, ByVal ligne2 As String, ByVal numCom As Short, ByVal voyant As EnumVoyant)
        MyBase.New("A"c)
        Fonction = EnumFonction.AFFICHEUR

        ' Each line becomes exactly 20 characters: shorter text is padded with spaces and longer
        ' text is cut, so "Bonjour" gains 13 spaces.
        _ligne1 = ligne1.PadRight(20, " ")
        If ligne1.Length > 20 Then
            _ligne1 = ligne1.Substring(0, 20)
        End If
        _ligne2 = ligne2.PadRight(20, " ")
        If ligne2.Length > 20 Then
            _ligne2 = ligne2.Substring(0, 20)
        End If

        _numCom = numCom
        _voyant = voyant
    End Sub

    Public Overrides Function GetBytes() As Byte()
        Dim encoding As Encoding = Encoding.UTF8
        ' The enum is concatenated as its number, so port 2 with VERT gives "2;2;" followed by the
        ' 40 line characters.
        Dim b() As Byte = encoding.GetBytes(_numCom & ";" & _voyant & ";" & _ligne1 & _ligne2)

        EndCommande = True
        Return GetDatas("A"c, "G"c, b)
    End Function

End Class
