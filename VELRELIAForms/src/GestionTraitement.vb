Imports System.Threading

''' <summary>
''' Traitement long des fenêtres FormTS et PopupTS : le thread tourne pendant que la fenêtre
''' d'arrêt (frmStopTraitement) reste ouverte en modal ; l'appelant reprend à la fin du thread
''' ou à StopTraitement.
''' </summary>
Friend Class GestionTraitement

    Public Event AnnuleTraitement()

    Private WithEvents fStopTraitement As frmStopTraitement
    Private _ProgressBar As Object
    Public Annule As Boolean = False
    ''' <summary>La fenêtre d'arrêt du dernier traitement lancé, gardée après sa fin.</summary>
    Public Dernier As frmStopTraitement

    Public ReadOnly Property EnCours() As Boolean
        Get
            Return Not fStopTraitement Is Nothing
        End Get
    End Property

    Public Sub Lancer(ByVal Traitement As [Delegate], ByVal Parametre As Object, ByVal AvecParametre As Boolean, ByVal ProgressBar As Object)
        Dim th As Thread
        If AvecParametre Then th = New Thread(DirectCast(Traitement, ParameterizedThreadStart)) Else th = New Thread(DirectCast(Traitement, ThreadStart))
        Annule = False
        _ProgressBar = ProgressBar
        th.IsBackground = True
        fStopTraitement = New frmStopTraitement
        fStopTraitement.ThreadAppele = th
        ' Windows Forms de Mono n'est pas sûr entre threads (le traitement remplit les contrôles de
        ' l'appelant) : le traitement y tourne sur le thread de l'interface, la fenêtre ouverte.
        If Type.GetType("Mono.Runtime") IsNot Nothing Then fStopTraitement.TraitementDirect = Traitement
        Dernier = fStopTraitement
        If AvecParametre Then fStopTraitement.ParametreThread = Parametre
        Try
            fStopTraitement.ShowDialog()
        Finally
            fStopTraitement.Dispose()
            fStopTraitement = Nothing
            MasquerProgressBar()
        End Try
    End Sub

    Public Sub Arreter()
        Dim f As frmStopTraitement = fStopTraitement
        If Not f Is Nothing Then f.Ferme()
    End Sub

    Public Sub StopAnnulation()
        Dim f As frmStopTraitement = fStopTraitement
        If Not f Is Nothing Then f.Annulation = False
    End Sub

    Private Sub fStopTraitement_AnnuleThread() Handles fStopTraitement.AnnuleThread
        Annule = True
        RaiseEvent AnnuleTraitement()
    End Sub

    ' La barre de progression de l'appelant est masquée à la fin du traitement.
    Private Sub MasquerProgressBar()
        If _ProgressBar Is Nothing Then Exit Sub
        Try
            _ProgressBar.Visible = False
        Catch ex As Exception
        End Try
        _ProgressBar = Nothing
    End Sub

End Class
