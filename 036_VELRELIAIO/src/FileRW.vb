Imports System.IO
Imports System.Text

''' <summary>
''' Lecture et écriture des fichiers texte : journaux (Trace, Memoire, Log*.txt), éditions RTF,
''' fichiers de version et scripts. Chaque ligne de journal commence par la date et l'heure
''' ("dd/MM/yyyy HH:mm:ss "), que ConsultLog lit comme les deux premiers champs.
''' </summary>
Public Class FileRW

    ''' <summary>
    ''' Plusieurs threads (Self, Centrale, pilote PIC) écrivent dans les mêmes journaux.
    ''' </summary>
    Private Shared ReadOnly Verrou As New Object
    Private _FileName As String

#Region " Constructeur"
    Public Sub New(ByVal FileName As String)
        _FileName = FileName
    End Sub
#End Region

#Region " Propriétés"
    Public ReadOnly Property FileName() As String
        Get
            Return _FileName
        End Get
    End Property
#End Region

#Region " Lecture / écriture"
    'Lire tout le fichier
    Public Function ReadText() As String
        Return System.IO.File.ReadAllText(_FileName)
    End Function

    'Remplacer le contenu du fichier
    Public Sub WriteText(ByVal Texte As String)
        System.IO.File.WriteAllText(_FileName, Texte)
    End Sub
#End Region

#Region " Journal"
    'Ajouter une ligne datée au journal de l'instance
    Public Sub AddToLogFile(ByVal Texte As String)
        AddToLogFile(_FileName, Texte)
    End Sub

    'Ajouter une ligne datée à un journal
    Public Shared Sub AddToLogFile(ByVal FichierLog As String, ByVal Texte As String)
        AddToLogFile(FichierLog, New String() {Texte})
    End Sub

    'Ajouter des lignes datées à un journal (le fichier est créé s'il n'existe pas)
    Public Shared Sub AddToLogFile(ByVal FichierLog As String, ByVal Lignes() As String)
        Dim sb As New StringBuilder
        Dim sDate As String = Date.Now.ToString("dd/MM/yyyy HH:mm:ss")
        For Each sLigne As String In Lignes
            sb.Append(sDate).Append(" ").Append(sLigne).Append(vbCrLf)
        Next
        SyncLock Verrou
            System.IO.File.AppendAllText(FichierLog, sb.ToString)
        End SyncLock
    End Sub

    'Vider le journal, ou le supprimer
    Public Sub ClearLogFile(ByVal Supprimer As Boolean)
        SyncLock Verrou
            If Supprimer Then
                If System.IO.File.Exists(_FileName) Then System.IO.File.Delete(_FileName)
            Else
                System.IO.File.WriteAllText(_FileName, "")
            End If
        End SyncLock
    End Sub
#End Region

End Class
