''' <summary>
''' Calcul de début de période. Absent du code livré : la fenêtre s'ouvre, vide.
''' </summary>
Public Class frmCalculDebutPeriode
    Inherits VELRELIA.Forms.FormTS
End Class
