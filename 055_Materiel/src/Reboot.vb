''' <summary>
''' Requests a reboot with codes F/B; the Commande-based constructor only tags c as REBOOT.
''' </summary>
Public Class Reboot
	Inherits Commande
	Public Sub New()
		MyBase.New("F"c, "B"c)
		Fonction = Commande.EnumFonction.REBOOT
	End Sub
	Protected Friend Sub New(ByVal c As Commande)
		c.Fonction = Commande.EnumFonction.REBOOT
	End Sub
End Class
