' Builds a display-function command, always framed as A/S, whose payload is the numCom value given
' at construction.
Imports System.Text

Public Class RazCompteurIPG
       Inherits Commande

       Private _numCom As Short = 1

       Public Sub New(ByVal numCom As Short)
           MyBase.New("A"c)
           Fonction = Commande.EnumFonction.AFFICHEUR
           _numCom = numCom
       End Sub
       Public Overrides Function GetBytes() As Byte()
           ' The Short is passed as text, so the payload is its decimal digits: 12 gives the bytes
           ' of "12".
           Dim maxShort As Byte() = Encoding.UTF8.GetBytes(_numCom)
           EndCommande = True
           Return GetDatas("A"c, "S"c, maxShort)
       End Function
   End Class
