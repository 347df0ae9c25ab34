''' <summary>
''' Paramétrage des forfaits (ELRETRA_Forfait). Absent du code livré : la fenêtre s'ouvre, vide.
''' </summary>
Public Class frmForfait
    Inherits VELRELIA.Forms.FormTS
End Class
