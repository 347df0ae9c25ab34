Imports System.IO
Imports System.Text

''' <summary>
''' Types de lecteur, numérotés comme GetDriveType de Windows.
''' </summary>
Public Enum DriveType
    Inconnu = 0
    SansRacine = 1
    Amovible = 2
    Fixe = 3
    Reseau = 4
    CD_ROM = 5
    RamDisk = 6
End Enum

''' <summary>
''' Lecteurs de l'ordinateur
''' </summary>
Public Class Disk

    Private Declare Unicode Function WNetGetConnection Lib "mpr.dll" Alias "WNetGetConnectionW" (ByVal LocalName As String, ByVal RemoteName As StringBuilder, ByRef Length As Integer) As Integer

    'Liste des lecteurs ("C:\", "D:\", ... ou "/" et les points de montage)
    Public Shared Function GetDrives() As String()
        Return Directory.GetLogicalDrives()
    End Function

    'Type d'un lecteur
    Public Shared Function GetDriveType(ByVal Drive As String) As DriveType
        Select Case New DriveInfo(Drive).DriveType
            Case System.IO.DriveType.NoRootDirectory : Return DriveType.SansRacine
            Case System.IO.DriveType.Removable : Return DriveType.Amovible
            Case System.IO.DriveType.Fixed : Return DriveType.Fixe
            Case System.IO.DriveType.Network : Return DriveType.Reseau
            Case System.IO.DriveType.CDRom : Return DriveType.CD_ROM
            Case System.IO.DriveType.Ram : Return DriveType.RamDisk
            Case Else : Return DriveType.Inconnu
        End Select
    End Function

    'Check si le lecteur est amovible (clé USB)
    Public Shared Function IsRemovableDrive(ByVal Drive As String) As Boolean
        Return GetDriveType(Drive) = DriveType.Amovible
    End Function

    ''' <summary>
    ''' Remplace la lettre d'un lecteur réseau par son partage : "Z:\Sauve\a.backup" donne
    ''' "\\serveur\partage\Sauve\a.backup". Tout autre chemin est rendu tel quel.
    ''' </summary>
    Public Shared Function ConvertToUncPath(ByVal Chemin As String) As String
        If Chemin Is Nothing OrElse Chemin.Length < 2 OrElse Chemin.Substring(1, 1) <> ":" Then Return Chemin
        Try
            Dim sb As New StringBuilder(512)
            Dim Longueur As Integer = sb.Capacity
            If WNetGetConnection(Chemin.Substring(0, 2), sb, Longueur) = 0 Then
                Return sb.ToString.TrimEnd("\"c) & Chemin.Substring(2)
            End If
        Catch ex As Exception
            ' Pas de mpr.dll (hors Windows) : aucun lecteur réseau n'est connecté.
        End Try
        Return Chemin
    End Function

End Class
