''' <summary>
''' L'impression en cours des étiquettes : le format (Carte), la page et la ligne où elle reprend,
''' la page de test, le cadre autour de chaque étiquette et la photo à dessiner.
''' </summary>
Public Structure Impression
    Public Carte As ParamEtiquette.ConfigEtiquetteCarte
    Public Page As Integer
    Public Ligne As Integer
    Public PageTest As Boolean
    Public Border As Boolean
    Public Photo As System.Drawing.Image
End Structure
