''' <summary>
''' Declares a public class; its body here adds no fields, methods or logic.
''' </summary>
Public Class frmLigneDeCommande

End Class
