Imports Materiel.EtatDap

Public Class ControlDap

    ''' <summary>
    ''' Récupère ou défini le texte de l'erreur
    ''' </summary>
    Public Property ErreurDAP() As String
        Get
            Return lblErreur.Text
        End Get
        Set(ByVal value As String)
            ' The next SetEntrees call replaces this text.
            lblErreur.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Permet d'afficher les entrées d'une DAP
    ''' </summary>
    ''' <param name="Entrees"></param>
    ''' <remarks></remarks>
    Public Sub SetEntrees(ByVal Entrees As EntreesDAP)
        ' When Nothing is passed, every indicator and the alarm text keep their previous state.
        If Entrees Is Nothing Then
            'Aucune entrée transmises
            Exit Sub
        End If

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

        ' The alarm shows only when both inputs are on together. Any other combination clears the
        ' label, which also wipes text set through ErreurDAP.
        If Entrees.SecuGalet AndAlso Entrees.CelluleNiveau Then
            lblErreur.Text = "!! Sécurité haute !!"
        Else
            lblErreur.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Permet d'afficher les sorties d'une DAP
    ''' </summary>
    ''' <param name="Sorties"></param>
    ''' <remarks></remarks>
    Public Sub SetSorties(ByVal Sorties As SortiesDAP)
        If Sorties Is Nothing Then
            'Aucune sortie transmises
            Exit Sub
        End If

        ' False selects the output images (onsortie/offsortie) instead of the red and green input
        ' ones.
        imgFrein.Image = GetImage(Sorties.Frein, False)
        imgDescente.Image = GetImage(Sorties.Descente, False)
        imgMontee.Image = GetImage(Sorties.Montee, False)
    End Sub

    ''' <summary>
    ''' Récupère l'image correspondant à l'état d'une entrée ou sortie de la DAP
    ''' </summary>
    ''' <param name="EtatOn"></param>
    ''' <param name="Entree"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetImage(ByVal EtatOn As Boolean, Optional ByVal Entree As Boolean = True) As Image
        ' IIf evaluates every argument, so all four resources are read on each call, and its
        ' Object result is converted to Image implicitly.
        Return IIf(EtatOn, IIf(Entree, My.Resources.remote_green, My.Resources.onsortie), IIf(Entree, My.Resources.remote_red, My.Resources.offsortie))
    End Function
End Class
