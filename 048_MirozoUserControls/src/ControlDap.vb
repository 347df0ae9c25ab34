''' <summary>
''' Shows the inputs and outputs of a DAP as indicator images, plus an error text. SetEntrees maps
''' each input flag to a green or red picture and sets or clears the error label. SetSorties maps
''' the three output flags to on or off pictures. Both methods ignore Nothing and share GetImage.
''' ErreurDAP reads and writes the same label that SetEntrees overwrites.
''' </summary>
Public Class ControlDap
    Public Property ErreurDAP As String
        Get
            Return Me.lblErreur.Text
        End Get
        Set(value As String)
            Me.lblErreur.Text = value
        End Set
    End Property
    Public Sub SetEntrees(Entrees As Materiel.EtatDap.EntreesDAP)
        ' A Nothing input leaves every image and the error label as they were.
        If Entrees IsNot Nothing Then

            imgAscenseurEnHaut.Image = GetImage(Entrees.AscenseurEnHaut)
            imgBPInhibe.Image = GetImage(Entrees.BPPoussoirInhibe)
            imgButeeBasse.Image = GetImage(Entrees.ButeeBasse)
            imgButeeRoues.Image = GetImage(Entrees.ButeeRoues)
            imgCelluleNiveau.Image = GetImage(Entrees.CelluleNiveau)
            imgClef.Image = GetImage(Entrees.Clef)
            imgNiveauMoins15Pltx.Image = GetImage(Entrees.NiveauMoins15Pltx)
            imgPoussoirArret.Image = GetImage(Entrees.PoussoirArret)
            imgPoussoirDescente.Image = GetImage(Entrees.PoussoirDescente)
            imgPoussoirMontee.Image = GetImage(Entrees.PoussoirMontee)
            imgSecuPlexi.Image = GetImage(Entrees.SecuPlexiLeve)
            imgAU.Image = GetImage(Entrees.ArretUrgence)
            imgElectroAimant.Image = GetImage(Entrees.ElectroAimantDeverouille)
            imgCelluleC4.Image = GetImage(Entrees.CelluleC4SortiePtx)
            imgVoyantVert.Image = GetImage(Entrees.VoyantVert)
            imgVoyantJaune.Image = GetImage(Entrees.VoyantJaune)
            imgSecuGalet.Image = GetImage(Entrees.SecuGalet)
            ' The alert appears only when SecuGalet and CelluleNiveau are both true; any other
            ' case clears the label, replacing text set through ErreurDAP.
            If Entrees.SecuGalet AndAlso Entrees.CelluleNiveau Then
                Me.lblErreur.Text = "!! Sécurité haute !!"
            Else
                Me.lblErreur.Text = ""
            End If
        End If
    End Sub
    Public Sub SetSorties(Sorties As Materiel.EtatDap.SortiesDAP)
        If Sorties IsNot Nothing Then
            ' Passing False selects the output pictures onsortie and offsortie instead of the
            ' green and red input ones.
            Me.imgFrein.Image = GetImage(Sorties.Frein, False)
            Me.imgDescente.Image = GetImage(Sorties.Descente, False)
            Me.imgMontee.Image = GetImage(Sorties.Montee, False)
        End If
    End Sub
    Private Function GetImage(EtatOn As Boolean, Optional ByVal Entree As Boolean = True) As Image
        ' The result of IIf is converted back to Image on return. For example, EtatOn False with
        ' Entree True gives remote_red.
        Return IIf(EtatOn, IIf(Entree, My.Resources.remote_green, My.Resources.onsortie), IIf(Entree, My.Resources.remote_red, My.Resources.offsortie))
    End Function
End Class
