''' <summary>
''' Builds the reboot command with codes "F"/"B". The other constructor tags a received command.
''' </summary>
Public Class Reboot
    Inherits Commande

    Public Sub New()
        MyBase.New("F", "B")
        Fonction = EnumFonction.REBOOT
    End Sub

    Protected Friend Sub New(c As Commande)
        c.Fonction = EnumFonction.REBOOT
    End Sub
End Class
