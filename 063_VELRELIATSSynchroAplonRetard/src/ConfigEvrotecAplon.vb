Imports VELRELIA.Global

''' <summary>
''' Paramètres APLON de l'EVROTEC (onglet Aplon de EVROTEC.exe) : chemins des fichiers d'échange,
''' quota de retards et choix du numéro de carte.
''' </summary>
Class ConfigEvrotecAplon

    Public sCheminFichierEleves As String
    Public sCheminFichierMotifsRetard As String
    Public sCheminFichierRetards As String
    Public sCheminFichierEchangeRetard As String
    Public iQuotaNombre As Integer
    Public iQuotaFrequence As Integer
    Public bCartesLorbeVo As Boolean

    Public Sub New()
        sCheminFichierEleves = CStr(Variables.ConfigEVROTEC.Value("sKSKAplonCheminFichierEleves", ""))
        sCheminFichierMotifsRetard = CStr(Variables.ConfigEVROTEC.Value("sKSKAplonCheminFichierMotifsRetard", ""))
        sCheminFichierRetards = CStr(Variables.ConfigEVROTEC.Value("sKSKAplonCheminFichierRetards", ""))
        sCheminFichierEchangeRetard = CStr(Variables.ConfigEVROTEC.Value("sKSKAplonCheminFichierEchangeRetard", ""))
        iQuotaNombre = CInt(Variables.ConfigEVROTEC.Value("iKSKAplonQuotaNombre", 0))
        iQuotaFrequence = CInt(Variables.ConfigEVROTEC.Value("iKSKAplonQuotaFrequence", 3))
        bCartesLorbeVo = CBool(Variables.ConfigEVROTEC.Value("bKSKAplonCartesLorbeVo", False))
    End Sub

    'Chaque chemin doit être renseigné et son répertoire doit exister
    Public Sub VerifierChemins()
        VerifierChemin(sCheminFichierEleves, "élèves")
        VerifierChemin(sCheminFichierMotifsRetard, "motifs de retard")
        VerifierChemin(sCheminFichierRetards, "retards")
        VerifierChemin(sCheminFichierEchangeRetard, "échange des retards")
    End Sub

    Private Sub VerifierChemin(ByVal sChemin As String, ByVal sFichier As String)
        If sChemin.Trim.Length = 0 Then
            Throw New Exception("Le chemin du fichier " & sFichier & " n'est pas renseigné.")
        End If
        If Not IO.Directory.Exists(IO.Path.GetDirectoryName(sChemin)) Then
            Throw New Exception("Le répertoire du fichier " & sFichier & " n'existe pas : " & IO.Path.GetDirectoryName(sChemin))
        End If
    End Sub

End Class
