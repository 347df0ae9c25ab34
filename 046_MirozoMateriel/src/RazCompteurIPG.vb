' Sends a counter reset for one port under codes A/S in a single frame. The port number is sent as
' its decimal text in UTF-8, so port 3 becomes the single byte for "3".
Imports System.Text

Public Class RazCompteurIPG
    Inherits Commande

    Private _numCom As Short = 1

    Public Sub New(numCom As Short)
        MyBase.New("A"c)
        MyBase.Fonction = EnumFonction.AFFICHEUR
        _numCom = numCom
    End Sub

    Public Overrides Function GetBytes() As Byte()
        Dim datas = System.Text.Encoding.UTF8.GetBytes(_numCom)
        MyBase.EndCommande = True
        Return GetDatas("A"c, "S"c, datas)
    End Function
End Class
