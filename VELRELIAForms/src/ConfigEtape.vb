''' <summary>
''' Une étape d'un assistant (frmWizard) : son bandeau (titre, description, image) et ATraiter,
''' vrai tant que l'étape doit (re)préparer ses données à sa prochaine visite.
''' </summary>
Public Class ConfigEtape

    Public Property ATraiter As Boolean = True
    Public Property TitreTexte As String = String.Empty
    Public Property TitreVisible As Boolean = True
    Public Property DescriptionTexte As String = String.Empty
    Public Property DescriptionVisible As Boolean = True
    Public Property ImageVisible As Boolean = True

End Class
