Imports System.IO

''' <summary>
''' Comptes avec lesquels les programmes se connectent : base de données, FTP, sauvegarde en ligne
''' et services internet.
''' </summary>
''' <remarks>Ces valeurs sont des réglages de l'installation, lus ici seulement, dans les variables
''' d'environnement du poste (PGPASSWORD_TS, VELRELIA_FTP_USER, ...). Un réglage absent vaut Nothing :
''' aucun compte n'est fourni d'office, sauf celui de la base PostgreSQL locale.</remarks>
Public Class Secret

#Region "Base de données"
    Public Const PG_USER As String = "postgres"
    Public Shared ReadOnly PG_PWD As String = If(Reglage("PGPASSWORD_TS"), "DB_PASSWORD")
#End Region

#Region "FTP"
    Public Shared ReadOnly FTP_USER As String = Reglage("VELRELIA_FTP_USER")
    Public Shared ReadOnly FTP_PWD As String = Reglage("VELRELIA_FTP_PWD")
    Public Shared ReadOnly FTP_ADMIN_USER As String = Reglage("VELRELIA_FTP_ADMIN_USER")
    Public Shared ReadOnly FTP_ADMIN_PWD As String = Reglage("VELRELIA_FTP_ADMIN_PWD")
#End Region

#Region "Services internet"
    Public Shared ReadOnly MDP_INTERNET As String = Reglage("VELRELIA_MDP_INTERNET")
    Public Shared ReadOnly MDP_INTERNET_2 As String = Reglage("VELRELIA_MDP_INTERNET_2")
#End Region

#Region "Sauvegarde en ligne (SSH)"
    Public Shared ReadOnly BackupOnLine_SSH_SERVER As String = Reglage("VELRELIA_BACKUP_SSH_SERVER")
    Public Shared ReadOnly BackupOnLine_SSH_USER As String = Reglage("VELRELIA_BACKUP_SSH_USER")
    ''' <summary>Lignes de la clé privée, lue dans le fichier que nomme VELRELIA_BACKUP_SSH_KEY</summary>
    Public Shared ReadOnly BackupOnLine_SSH_RSA_PRIVATE_KEY As String() = LireCle(Reglage("VELRELIA_BACKUP_SSH_KEY"))
#End Region

    ''' <summary>
    ''' Valeur d'un réglage du poste, Nothing s'il est absent ou vide
    ''' </summary>
    Private Shared Function Reglage(ByVal Nom As String) As String
        Dim sValeur As String = System.Environment.GetEnvironmentVariable(Nom)
        If String.IsNullOrEmpty(sValeur) Then Return Nothing
        Return sValeur
    End Function

    Private Shared Function LireCle(ByVal Fichier As String) As String()
        If Fichier Is Nothing OrElse Not File.Exists(Fichier) Then Return New String() {}
        Return File.ReadAllLines(Fichier)
    End Function

End Class
