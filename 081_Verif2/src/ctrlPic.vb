''' <summary>
''' État des cartes PIC du bus : une case par adresse, colorée selon l'état que la trame rapporte.
''' </summary>
Public Class ctrlPic
    Inherits System.Windows.Forms.FlowLayoutPanel

    Public Sub Clear()
        Me.Controls.Clear()
    End Sub

    Public Sub Add(ByVal Adresse As Integer)
        Me.Controls.Add(New Label With {.Name = "Pic" & Adresse, .Text = Adresse.ToString, .Size = New Size(28, 20), .TextAlign = ContentAlignment.MiddleCenter, .BorderStyle = BorderStyle.FixedSingle, .BackColor = Color.LightGray})
    End Sub

    Public Sub SetEtat(ByVal Adresse As Integer, ByVal Etat As VELRELIA.DriverPIC.CartePIC.EtatPIC)
        For Each c As Control In Me.Controls.Find("Pic" & Adresse, False)
            c.BackColor = IIf(Etat = VELRELIA.DriverPIC.CartePIC.EtatPIC.Actif, Color.LightGreen, Color.Salmon)
        Next
    End Sub

End Class
