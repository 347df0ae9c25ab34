''' <summary>
''' Shows a printer status on screen: each boolean flag picks an "on" or "off" picture, and the
''' error text goes into the label. The motor uses the "output" pictures, while every other flag
''' uses the green and red ones.
''' </summary>
Public Class ControlTG2460
    Public Sub SetStatus(status As Mirozo.Materiel.TG2460.StatusTG2460)
        Me.imgPresencePapier.Image = GetImage(status.PaperPresent)
        Me.imgPapierSortie.Image = GetImage(status.PapierPresentEnSortie)
        Me.imgPresenceRouleau.Image = GetImage(status.PresenceRouleau)
        Me.imgBoutonFEED.Image = GetImage(status.ButtonFEEDPressed)
        Me.imgBoutonPRINT.Image = GetImage(status.ButtonPRINTPressed)
        Me.imgBourrage.Image = GetImage(status.BourragePapier)
        ' Passing False as the second argument selects onsortie or offsortie instead of
        ' remote_green or remote_red.
        Me.imgMoteur.Image = GetImage(status.MoteurEnRotation, False)


        lblMessageError.Text = status.MessageError
    End Sub

    Private Function GetImage(Etat As Boolean, Optional Entree As Boolean = True) As Image
        ' The outer test picks on or off, and the inner one picks the picture set. For example,
        ' Etat=True and Entree=False gives onsortie.
        Return CType(IIf(Etat, IIf(Entree, My.Resources.remote_green, My.Resources.onsortie), IIf(Entree, My.Resources.remote_red, My.Resources.offsortie)), Image)
    End Function

End Class
