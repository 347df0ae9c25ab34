''' <summary>
''' Initialisation de la fiche Droits Constatés d'un hôte (frmHote). Absente du code livré : seuls les
''' membres que frmHote renseigne sont écrits ; la création des créances n'est pas faite (la fenêtre rend Cancel).
''' </summary>
Public Class frmInitHoteCreance
    Inherits VELRELIA.Forms.PopupTS

    Public TitreHote As String
    Public Hote_Id As Integer
    Public Hote_EleCom As TypeHote
    Public Periode_Id As Integer
    Public Periode_Lib As String
    Public Etab_Id As Integer
    Public Hote_Mode As Mode
    Public Regime_Id As Integer
    Public Division_Divcod As String
    Public Niveau_Id As Integer
    Public Categorie_Id As String
End Class
