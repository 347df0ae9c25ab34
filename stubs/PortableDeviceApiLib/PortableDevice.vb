' Stand-in for the MTP devices of Windows (COM PortableDeviceApiLib), which this machine does not
' have, with the device classes that 025 TabletteAndroid uses. Each subfolder of the folder named by
' the environment variable VELRELIA_MTP is one device (its name is the device's name) with one
' storage whose contents are the subfolder's. Without the variable no device is connected.

''' <summary>Appareils MTP connectés.</summary>
Public Class PortableDeviceCollection
    Inherits System.Collections.ObjectModel.Collection(Of PortableDevice)

    Public Sub Refresh()
        Me.Clear()
        Dim sRacine As String = Environment.GetEnvironmentVariable("VELRELIA_MTP")
        If String.IsNullOrEmpty(sRacine) OrElse Not System.IO.Directory.Exists(sRacine) Then Exit Sub
        For Each sDossier As String In System.IO.Directory.GetDirectories(sRacine)
            Me.Add(New PortableDevice(sDossier))
        Next
    End Sub
End Class

''' <summary>Un appareil MTP.</summary>
Public Class PortableDevice
    Private _Dossier As String
    Private _Connecte As Boolean

    Public Sub New(ByVal Dossier As String)
        _Dossier = Dossier
    End Sub

    Public ReadOnly Property FriendlyName() As String
        Get
            Return System.IO.Path.GetFileName(_Dossier)
        End Get
    End Property

    Public Sub Connect()
        _Connecte = True
    End Sub

    Public Sub Disconnect()
        _Connecte = False
    End Sub

    ''' <summary>Racine de l'appareil : ses stockages (ici un seul), avec leur contenu.</summary>
    Public Function GetContents(ByVal Recursif As Boolean) As PortableDeviceFolder
        VerifierConnexion()
        Return New PortableDeviceFolder(_Dossier, FriendlyName, New PortableDeviceFolder(_Dossier, "Stockage"))
    End Function

    Public Sub DeleteFile(ByVal Fichier As PortableDeviceFile)
        VerifierConnexion()
        System.IO.File.Delete(Fichier.Chemin)
    End Sub

    Public Sub TransferContentToDevice(ByVal FichierSource As String, ByVal Dossier As PortableDeviceFolder)
        VerifierConnexion()
        System.IO.File.Copy(FichierSource, System.IO.Path.Combine(Dossier.Chemin, System.IO.Path.GetFileName(FichierSource)), True)
    End Sub

    Public Sub DownloadFile(ByVal Fichier As PortableDeviceFile, ByVal FichierDestination As String)
        VerifierConnexion()
        System.IO.File.Copy(Fichier.Chemin, FichierDestination, True)
    End Sub

    Private Sub VerifierConnexion()
        If Not _Connecte Then Throw New InvalidOperationException("L'appareil " & FriendlyName & " n'est pas connecté.")
    End Sub
End Class

''' <summary>Objet (dossier ou fichier) d'un appareil MTP.</summary>
Public MustInherit Class PortableDeviceObject
    Private _Chemin As String
    Private _Name As String

    Protected Sub New(ByVal Chemin As String, ByVal Name As String)
        _Chemin = Chemin
        _Name = Name
    End Sub

    Public ReadOnly Property Name() As String
        Get
            Return _Name
        End Get
    End Property

    Friend ReadOnly Property Chemin() As String
        Get
            Return _Chemin
        End Get
    End Property
End Class

Public Class PortableDeviceFile
    Inherits PortableDeviceObject

    Public Sub New(ByVal Chemin As String)
        MyBase.New(Chemin, System.IO.Path.GetFileName(Chemin))
    End Sub
End Class

''' <summary>
''' Dossier d'un appareil MTP ; Files liste son contenu tel qu'il est à chaque lecture (la racine
''' de l'appareil liste ses stockages).
''' </summary>
Public Class PortableDeviceFolder
    Inherits PortableDeviceObject

    Private _Stockages As PortableDeviceObject()

    Public Sub New(ByVal Chemin As String, ByVal Name As String, ByVal ParamArray Stockages As PortableDeviceObject())
        MyBase.New(Chemin, Name)
        _Stockages = Stockages
    End Sub

    Public ReadOnly Property Files() As List(Of PortableDeviceObject)
        Get
            Dim lst As New List(Of PortableDeviceObject)
            If _Stockages.Length > 0 Then
                lst.AddRange(_Stockages)
                Return lst
            End If
            For Each sDossier As String In System.IO.Directory.GetDirectories(Chemin)
                lst.Add(New PortableDeviceFolder(sDossier, System.IO.Path.GetFileName(sDossier)))
            Next
            For Each sFichier As String In System.IO.Directory.GetFiles(Chemin)
                lst.Add(New PortableDeviceFile(sFichier))
            Next
            Return lst
        End Get
    End Property
End Class
