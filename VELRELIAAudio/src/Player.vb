Imports System.Media

''' <summary>
''' Sons joués par les écrans et les bornes : le bip d'un passage, l'alerte d'un avertissement
''' (changement d'heure), un fichier .wav du dossier des ressources.
''' </summary>
Public Module Player

    ''' <summary>
    ''' Bip bref (passage d'une carte, buzzer du lecteur).
    ''' </summary>
    Public Sub JouerSonBeep()
        SystemSounds.Beep.Play()
    End Sub

    ''' <summary>
    ''' Son d'alerte, joué à l'ouverture d'un avertissement.
    ''' </summary>
    Public Sub JouerSonAlerte()
        SystemSounds.Exclamation.Play()
    End Sub

    ''' <summary>
    ''' Joue un fichier son sans attendre sa fin ; un fichier absent ne joue rien.
    ''' </summary>
    ''' <param name="sFichier">Chemin du fichier .wav</param>
    Public Sub PlaySound(ByVal sFichier As String)
        If Not System.IO.File.Exists(sFichier) Then Exit Sub
        Dim son As New SoundPlayer(sFichier)
        son.Play()
    End Sub

End Module
