Imports System.IO
Imports System.Text
Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.Zip.Compression.Streams

''' <summary>
''' Compression et décompression ZIP (SharpZipLib), et flux zlib pour les échanges Pronote.
''' </summary>
Public Class ZIP

    ''' <summary>
    ''' Levé avant chaque fichier ajouté par ZipFolder, puis à 100 en fin de traitement. Un abonné
    ''' qui met Cancel à True arrête la compression ; l'archive garde les fichiers déjà ajoutés.
    ''' </summary>
    Public Event Progress(ByVal sender As Object, ByVal e As ProgressEventArgs)

#Region " Compression"
    'Compresser un fichier seul
    Public Sub ZipFile(ByVal Fichier As String, ByVal FichierZip As String)
        Zip(FichierZip, New ArrayList(New String() {Fichier}))
    End Sub

    'Compresser une liste de fichiers (à plat, sous leur seul nom)
    Public Sub Zip(ByVal FichierZip As String, ByVal Fichiers As ArrayList)
        Using zs As New ZipOutputStream(System.IO.File.Create(FichierZip))
            For Each Fichier As String In Fichiers
                AjouterFichier(zs, Fichier, Path.GetFileName(Fichier))
            Next
        End Using
    End Sub

    'Compresser un répertoire et ses sous-répertoires (chemins relatifs au répertoire)
    Public Sub ZipFolder(ByVal Repertoire As String, ByVal FichierZip As String)
        Dim Racine As String = Path.GetFullPath(Repertoire).TrimEnd(Path.DirectorySeparatorChar) & Path.DirectorySeparatorChar
        Dim Fichiers() As String = Directory.GetFiles(Racine, "*", SearchOption.AllDirectories)
        Dim args As New ProgressEventArgs()

        Using zs As New ZipOutputStream(System.IO.File.Create(FichierZip))
            For i As Integer = 0 To Fichiers.Length - 1
                args.CurrentFile = Fichiers(i)
                args.ProgressValue = i * 100 / Fichiers.Length
                RaiseEvent Progress(Me, args)
                If args.Cancel Then Exit For
                AjouterFichier(zs, Fichiers(i), Fichiers(i).Substring(Racine.Length))
            Next
        End Using

        args.ProgressValue = 100
        RaiseEvent Progress(Me, args)
    End Sub

    Private Sub AjouterFichier(ByVal zs As ZipOutputStream, ByVal Fichier As String, ByVal NomEntree As String)
        Dim entree As New ZipEntry(ZipEntry.CleanName(NomEntree))
        entree.DateTime = System.IO.File.GetLastWriteTime(Fichier)
        zs.PutNextEntry(entree)
        Using fs As FileStream = System.IO.File.OpenRead(Fichier)
            fs.CopyTo(zs)
        End Using
        zs.CloseEntry()
    End Sub
#End Region

#Region " Décompression"
    'Décompresser dans le répertoire de l'archive, avec un mot de passe s'il n'est pas vide
    Public Sub UnzipFile(ByVal FichierZip As String, ByVal MotDePasse As String)
        Extraire(FichierZip, Path.GetDirectoryName(Path.GetFullPath(FichierZip)), MotDePasse)
    End Sub

    'Décompresser dans un répertoire
    Public Sub Unzip(ByVal FichierZip As String, ByVal Repertoire As String)
        Extraire(FichierZip, Repertoire, "")
    End Sub

    Private Sub Extraire(ByVal FichierZip As String, ByVal Repertoire As String, ByVal MotDePasse As String)
        Dim fz As New FastZip()
        If Not String.IsNullOrEmpty(MotDePasse) Then fz.Password = MotDePasse
        fz.ExtractZip(FichierZip, Repertoire, Nothing)
    End Sub
#End Region

#Region " zlib"
    'Compresser un texte (UTF-8) au format zlib
    Public Shared Function CompressZlib(ByVal Texte As String) As Byte()
        Using ms As New MemoryStream()
            Using zs As New DeflaterOutputStream(ms)
                Dim data() As Byte = Encoding.UTF8.GetBytes(Texte)
                zs.Write(data, 0, data.Length)
            End Using
            Return ms.ToArray()
        End Using
    End Function

    'Décompresser un flux zlib
    Public Shared Function DecompressZlib(ByVal Donnees() As Byte) As Byte()
        Using zs As New InflaterInputStream(New MemoryStream(Donnees)), ms As New MemoryStream()
            zs.CopyTo(ms)
            Return ms.ToArray()
        End Using
    End Function
#End Region

End Class
