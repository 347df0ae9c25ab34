Imports System.IO
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging

''' <summary>
''' Fonctions sur les images : lecture d'une image de VELRELIA.Ressources, conversion en tableau
''' d'octets (stockage en base) et retaillage.
''' </summary>
Public NotInheritable Class Image

    Public Enum FormatImage
        ImagePNG
    End Enum

    ''' <summary>
    ''' Image embarquée dans l'assembly VELRELIA.Ressources sous son nom complet, par exemple
    ''' "VELRELIA.Ressources.ok2.gif". Rend Nothing si le nom n'existe pas.
    ''' </summary>
    Public Shared Function GetFromRessource(ByVal Nom As String) As Bitmap
        Dim Flux As Stream = GetType(VELRELIA.Ressources.Ressources).Assembly.GetManifestResourceStream(Nom)
        If Flux Is Nothing Then Return Nothing
        ' Copie de l'image : le flux est refermé aussitôt.
        Using Flux
            Using Lue As New Bitmap(Flux)
                Return New Bitmap(Lue)
            End Using
        End Using
    End Function

    Public Shared Function FromByteArray(ByVal Octets As Byte()) As System.Drawing.Image
        If Octets Is Nothing OrElse Octets.Length = 0 Then Return Nothing
        Using ms As New MemoryStream(Octets), Lue As New Bitmap(ms)
            Return New Bitmap(Lue)
        End Using
    End Function

    ''' <summary>
    ''' Image en octets au format PNG (ou dans son format d'origine s'il est connu).
    ''' </summary>
    Public Shared Function ToByteArray(ByVal Img As System.Drawing.Image) As Byte()
        If Img Is Nothing Then Return Nothing
        Using ms As New MemoryStream
            Dim Format As ImageFormat = Img.RawFormat
            If Format.Guid = ImageFormat.MemoryBmp.Guid Then Format = ImageFormat.Png
            Img.Save(ms, Format)
            Return ms.ToArray
        End Using
    End Function

    ''' <summary>
    ''' Nouvelle image aux dimensions données ; HauteQualite lisse le redimensionnement.
    ''' </summary>
    Public Shared Function Resize(ByVal Img As System.Drawing.Image, ByVal Largeur As Integer, ByVal Hauteur As Integer, Optional ByVal HauteQualite As Boolean = True) As Bitmap
        Dim bmp As New Bitmap(Math.Max(1, Largeur), Math.Max(1, Hauteur))
        Using g As Graphics = Graphics.FromImage(bmp)
            If HauteQualite Then
                g.InterpolationMode = InterpolationMode.HighQualityBicubic
                g.SmoothingMode = SmoothingMode.HighQuality
            End If
            g.DrawImage(Img, 0, 0, bmp.Width, bmp.Height)
        End Using
        Return bmp
    End Function

    ''' <summary>
    ''' Retaille le fichier image Source pour tenir dans Largeur x Hauteur (en gardant ses
    ''' proportions si demandé) et l'enregistre dans RepDestination sous NomFichier avec
    ''' l'extension .png. Rend False si l'image n'a pu être lue ou écrite.
    ''' </summary>
    Public Shared Function RetaillerImage(ByVal Source As String, ByVal RepDestination As String, ByVal NomFichier As String, ByVal Format As FormatImage, ByVal Largeur As Integer, ByVal Hauteur As Integer, Optional ByVal GarderProportions As Boolean = True) As Boolean
        Try
            Using Img As New Bitmap(Source)
                Dim l As Integer = Largeur, h As Integer = Hauteur
                If GarderProportions Then
                    Dim Ratio As Double = Math.Min(Largeur / Img.Width, Hauteur / Img.Height)
                    l = CInt(Img.Width * Ratio)
                    h = CInt(Img.Height * Ratio)
                End If
                Using bmp As Bitmap = Resize(Img, l, h, True)
                    bmp.Save(Path.Combine(RepDestination, NomFichier & ".png"), ImageFormat.Png)
                End Using
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
