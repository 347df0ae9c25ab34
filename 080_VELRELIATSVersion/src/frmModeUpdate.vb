''' <summary>
''' Form that asks where to look for an update; each button stores its choice and closes the form,
''' and the caller then reads TypeChoisi.
''' </summary>
Public Class frmModeUpdate

    Enum TypeRecherche
        Patch = 0
        Internet = 1
    End Enum

    ''' <summary>
    ''' Starts as Patch, so closing the form without a button reports Patch.
    ''' </summary>
    Private _TypeChoisi As TypeRecherche = TypeRecherche.Patch
    Public ReadOnly Property TypeChoisi() As TypeRecherche
        Get
            Return _TypeChoisi
        End Get
    End Property

    Private Sub cmdPatch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPatch.Click
        _TypeChoisi = TypeRecherche.Patch
        Close()
    End Sub

    Private Sub cmdInternet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdInternet.Click
        _TypeChoisi = TypeRecherche.Internet
        Close()
    End Sub

End Class
