' Sends two text lines, a port number and an indicator light state to a display in one frame under
' codes A/G, and marks the command finished. Each line is kept at exactly 20 characters, padded
' with spaces or cut.
Imports System.Text

Public Class AfficheurIPG
    Inherits Commande

    Private _numCom As Short = 1
    Private _ligne1 As String = ""
    Private _ligne2 As String = ""
    Private _voyant As EnumVoyant

    Enum EnumVoyant
        AUCUN
        ROUGE
        VERT
    End Enum

    Public Sub New(ligne1 As String, ligne2 As String, numCom As Short, voyant As EnumVoyant)
        MyBase.New("A"c)
        MyBase.Fonction = EnumFonction.AFFICHEUR
        _ligne1 = ligne1.PadRight(20, " ")
        If ligne1.Length > 20 Then _ligne1 = ligne1.Substring(0, 20)
        _ligne2 = ligne2.PadRight(20, " ")
        If ligne2.Length > 20 Then _ligne2 = ligne2.Substring(0, 20)
        _numCom = numCom
        _voyant = voyant
    End Sub

    Public Overrides Function GetBytes() As Byte()
        ' The enum is concatenated as its number, so port 3 with ROUGE gives "3;1;" followed by
        ' the 40 line characters.
        Dim datas = Encoding.UTF8.GetBytes(_numCom & ";" & _voyant & ";" & _ligne1 & _ligne2)
        MyBase.EndCommande = True
        Return GetDatas("A"c, "G"c, datas)
    End Function
End Class
