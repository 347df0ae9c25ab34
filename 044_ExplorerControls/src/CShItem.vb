''' <summary>
''' Elément du shell. Seul le formatage de la taille sert ici (colonne Taille de l'explorateur de
''' la carte SD) : le reste de la bibliothèque shell (ExpList, ExpTree, ShellDll) n'est pas dans
''' l'arbre.
''' </summary>
Public Class CShItem

    ''' <summary>
    ''' Taille lisible, comme l'Explorateur : en KB arrondis au supérieur sous 1 MB ("1 KB" pour
    ''' 10 octets), puis en MB ou GB avec deux décimales.
    ''' </summary>
    Public Shared Function GetTextSize(ByVal size As Long) As String
        If size < 1024L * 1024L Then
            Return Math.Ceiling(size / 1024.0).ToString("#,##0") & " KB"
        ElseIf size < 1024L * 1024L * 1024L Then
            Return (size / (1024.0 * 1024.0)).ToString("0.00") & " MB"
        End If
        Return (size / (1024.0 * 1024.0 * 1024.0)).ToString("0.00") & " GB"
    End Function

End Class
