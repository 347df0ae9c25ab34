''' <summary>
''' Numéros des éditions des avis (frmAvis) : le modèle RTF et le fichier XML de chaque avis
''' portent ce numéro dans le répertoire des éditions.
''' </summary>
Public Class CConstante
    Public Const NumEdtListeSituation As Integer = Edition.TS_Compta.Situation
    Public Const NumEdtAvisAbsentRepas As Integer = Edition.Self.AvisAbsentsRepas
    Public Const NumEdtNonRepriseCarte As Integer = Edition.Self.AvisOubliCarte
End Class
