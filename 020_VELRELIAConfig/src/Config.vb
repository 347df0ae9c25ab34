''' <summary>
''' Réglages communs de la suite
''' </summary>
Public Module Config

    ''' <summary>
    ''' Préfixe des jeux de ressources de VELRELIA.Ressources
    ''' </summary>
    Public Const rep_Ressources As String = "VELRELIA.Ressources."

    ''' <summary>
    ''' Variable d'environnement qui désigne, sur cette machine, le dossier tenant lieu de racine
    ''' des lecteurs (C:\, D:\, ...) que nomment les chemins de la suite
    ''' </summary>
    Public Const VARIABLE_LECTEUR As String = "VELRELIA_LECTEUR"

    ''' <summary>
    ''' Pointe sur cette machine un chemin qui commence par une lettre de lecteur
    ''' </summary>
    ''' <param name="Chemin">Chemin (ex : C:\VELRELIA\Config\TS.CFG)</param>
    ''' <returns>Le chemin sous le dossier de VELRELIA_LECTEUR si elle est définie, sinon le chemin inchangé</returns>
    Public Function CheminMachine(ByVal Chemin As String) As String
        Dim sRacine As String = Environment.GetEnvironmentVariable(VARIABLE_LECTEUR)
        If String.IsNullOrEmpty(sRacine) OrElse Chemin Is Nothing Then Return Chemin
        If Chemin.Length >= 2 AndAlso Chemin(1) = ":"c AndAlso Char.IsLetter(Chemin(0)) Then
            Return sRacine.TrimEnd("/"c, "\"c) & "/" & Chemin.Substring(2).TrimStart("/"c, "\"c).Replace("\"c, "/"c)
        End If
        Return Chemin
    End Function

    ''' <summary>
    ''' Réglages de ce poste tenus dans la base de registre (VB and VBA Program Settings\LorbeVo)
    ''' </summary>
    Public Class Registre

        ''' <summary>
        ''' Dossier local de la suite (C:\VELRELIA par défaut)
        ''' </summary>
        Public Property CheminLocal As String

        ''' <summary>
        ''' Réglages locaux de ce poste
        ''' </summary>
        Public Shared Function GetLocale() As Registre
            Dim Locale As New Registre
            Dim sChemin As String = "C:\VELRELIA"
            Try
                sChemin = GetSetting("LorbeVo", "Locale", "CheminLocal", sChemin)
            Catch ex As Exception
                'Base de registre inaccessible : dossier par défaut
            End Try
            Locale.CheminLocal = CheminMachine(sChemin)
            Return Locale
        End Function

    End Class

End Module
