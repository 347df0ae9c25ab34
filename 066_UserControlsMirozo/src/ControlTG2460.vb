''' <summary>
''' Displays a TG2460 status: SetStatus turns each boolean flag into an indicator image through
''' GetImage and copies the error message into the label.
''' </summary>
Public Class ControlTG2460

    Public Sub SetStatus(ByVal status As Materiel.TG2460.StatusTG2460)
        ' On affiche l'image des actions
        imgPresencePapier.Image = GetImage(status.PaperPresent)
        imgPapierSortie.Image = GetImage(status.PapierPresentEnSortie)
        imgPresenceRouleau.Image = GetImage(status.PresenceRouleau)
        imgBoutonFEED.Image = GetImage(status.ButtonFEEDPressed)
        imgBoutonPRINT.Image = GetImage(status.ButtonPRINTPressed)
        imgBourrage.Image = GetImage(status.BourragePapier)
        ' The motor passes False so it shows the onsortie/offsortie pair instead of green/red.
        imgMoteur.Image = GetImage(status.MoteurEnRotation, False)
        lblMessageError.Text = status.MessageError
    End Sub

    Private Function GetImage(ByVal Etat As Boolean, Optional ByVal Entree As Boolean = True) As Image
        ' True picks the "on" image and False the "off" one; Entree picks the pair, so (True,
        ' False) gives onsortie.
        Return IIf(Etat, IIf(Entree, My.Resources.remote_green, My.Resources.onsortie), IIf(Entree, My.Resources.remote_red, My.Resources.offsortie))
    End Function
End Class
