' Stand-in for the Windows Mobile device link (RAPI through ActiveSync or WMDC), which this machine
' does not have. The device is the folder named by the environment variable VELRELIA_PDA: it is
' present when that folder exists, and the device's paths are read inside it. Without the variable
' no device is present.

''' <summary>
''' Appareil Windows Mobile connecté au PC : présence, connexion, échange de fichiers.
''' </summary>
Public Class CEDevice

    Private _Racine As String = Environment.GetEnvironmentVariable("VELRELIA_PDA")
    Private _Connecte As Boolean = False

    Public ReadOnly Property IsAppareilPresent() As Boolean
        Get
            Return Not String.IsNullOrEmpty(_Racine) AndAlso System.IO.Directory.Exists(_Racine)
        End Get
    End Property

    Public ReadOnly Property IsConnecte() As Boolean
        Get
            Return _Connecte
        End Get
    End Property

    Public ReadOnly Property Etat() As String
        Get
            Return IIf(_Connecte, "Connecté", "Déconnecté")
        End Get
    End Property

    Public ReadOnly Property Nom() As String
        Get
            Return System.IO.Path.GetFileName(_Racine.TrimEnd(System.IO.Path.DirectorySeparatorChar))
        End Get
    End Property

    Public ReadOnly Property Modele() As String
        Get
            Return "Dossier " & _Racine
        End Get
    End Property

    Public ReadOnly Property Version() As String
        Get
            Return ""
        End Get
    End Property

    Public Sub Connecter()
        _Connecte = IsAppareilPresent
    End Sub

    Public Sub Deconnecter()
        _Connecte = False
    End Sub

    Public Function IsFichierExistant(ByVal FichierPda As String) As Boolean
        Return System.IO.File.Exists(CheminLocal(FichierPda))
    End Function

    Public Sub RecupererFichierDepuisPDA(ByVal FichierPC As String, ByVal FichierPda As String, ByVal Ecraser As Boolean)
        System.IO.File.Copy(CheminLocal(FichierPda), FichierPC, Ecraser)
    End Sub

    Public Sub EnvoyerFichierVersPDA(ByVal FichierPC As String, ByVal FichierPda As String, ByVal Ecraser As Boolean)
        Dim sDest As String = CheminLocal(FichierPda)
        System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(sDest))
        System.IO.File.Copy(FichierPC, sDest, Ecraser)
    End Sub

    Public Sub CreerRepertoireSurPDA(ByVal RepertoirePda As String)
        System.IO.Directory.CreateDirectory(CheminLocal(RepertoirePda))
    End Sub

    ''' <summary>
    ''' Version de l'application mobile : un dossier ne dit pas ce qui est installé, "Inconnue" ;
    ''' FichierTemp (le texte lu) reste vide.
    ''' </summary>
    Public Function GetVersionTSMobile(ByVal RepertoireTemp As String, Optional ByRef FichierTemp As String = "") As String
        FichierTemp = ""
        Return "Inconnue"
    End Function

    Private Function CheminLocal(ByVal CheminPda As String) As String
        Return System.IO.Path.Combine(_Racine, CheminPda.Replace("\", System.IO.Path.DirectorySeparatorChar).TrimStart(System.IO.Path.DirectorySeparatorChar))
    End Function

End Class
