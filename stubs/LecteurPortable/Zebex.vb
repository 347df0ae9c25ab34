' Stand-in for the Zebex portable card reader on a serial port, a device that can't be had here.
' It holds the members that frmLecteurPortable (078) calls. With no reader on the port, a
' download raises Erreur (no reader answers) and clearing the reader fails the same way.

''' <summary>Types de lecteurs portables.</summary>
Public Enum ePortable
    tpsZebex = 1
    tpsPDA = 2
End Enum

''' <summary>Paramètres de connexion du lecteur : port COM et fichier où les données lues sont écrites.</summary>
Public Class InfoLecteur
    Public NumCom As Integer
    Public FileName As String = ""
    Public Codage As Char
End Class

Public Class EndDownloadEventArgs
    Inherits EventArgs
    ' Les lignes lues sur le lecteur
    Public Data As String() = New String() {}
End Class

Public Class ErreurEventArgs
    Inherits EventArgs

    Private ReadOnly _Message As String

    Public Sub New(ByVal Message As String)
        _Message = Message
    End Sub

    Public ReadOnly Property Message() As String
        Get
            Return _Message
        End Get
    End Property
End Class

''' <summary>Lecteur portable Zebex sur le port COM de InfoLecteur.</summary>
Public Class Zebex

    Public Delegate Sub EndDownloadEventHandler(ByVal sender As Object, ByVal e As EndDownloadEventArgs)
    Public Delegate Sub ErreurEventHandler(ByVal sender As Object, ByVal e As ErreurEventArgs)

    Public Event EndDownload As EndDownloadEventHandler
    Public Event Erreur As ErreurEventHandler

    Private ReadOnly _Info As InfoLecteur

    Public Sub New(ByVal Info As InfoLecteur)
        _Info = Info
    End Sub

    ''' <summary>Lit les passages du lecteur vers Info.FileName ; sans lecteur, lève Erreur.</summary>
    Public Sub Download()
        RaiseEvent Erreur(Me, New ErreurEventArgs(PasDeLecteur()))
    End Sub

    ''' <summary>Efface les données du lecteur ; sans lecteur, échoue.</summary>
    Public Sub DeleteData()
        Throw New InvalidOperationException(PasDeLecteur())
    End Sub

    Private Function PasDeLecteur() As String
        Return "Aucun lecteur Zebex ne répond sur le port COM" & _Info.NumCom.ToString & "."
    End Function

End Class
