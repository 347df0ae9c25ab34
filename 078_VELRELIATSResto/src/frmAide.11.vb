Imports VELRELIA.Global
Imports VELRELIA.ControlsLook

Partial Public Class frmAide
    Inherits VELRELIA.Forms.FormTS

#Region "Procedures Aide"
    Private Sub BoutonsAide_AjouterClick() Handles BoutonsAide.AjouterClick
        grdAide.ModeEdit = ModeEdit.ModeAjout
        ModeControlAide(True)
        ' La nouvelle aide est la dernière ligne, que InsertAide relit
        grdAide.Bands(0).AddNew()
        grdAide.CellFocus(grdAide.Rows.Count - 1, "Source_Id")
    End Sub

    Private Sub BoutonsAide_ModifierClick() Handles BoutonsAide.ModifierClick
        grdAide.ModeEdit = ModeEdit.ModeModif
        ModeControlAide(True)
    End Sub
#End Region

#Region "Procedure Source"
    Private Sub BoutonsSource_AjouterClick() Handles BoutonsSource.AjouterClick
        grdSource.ModeEdit = ModeEdit.ModeAjout
        ModeControlAide(True)
        grdSource.Bands(0).AddNew()
        grdSource.CellFocus(grdSource.Rows.Count - 1, "Source_Lib")
    End Sub

    Private Sub BoutonsSource_ModifierClick() Handles BoutonsSource.ModifierClick
        grdSource.ModeEdit = ModeEdit.ModeModif
        ModeControlAide(True)
    End Sub
#End Region

#Region "Procedure Bareme"
    ''' <summary>
    ''' Avec le module RENMEMEX, les tranches de barèmes sont pilotées par la Région : comme pour la
    ''' suppression, ni ajout ni modification.
    ''' </summary>
    Private Function IsBaremeModifiable() As Boolean
        If Collectivite.IsSpecificiteUtilisee(CollectiviteSpecificite.ModuleValraZo) Then
            MessageBox.Show("Les tranches de barèmes étant pilotées par la Région Ile de France (module RENMEMEX), elles ne sont pas modifiables.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End If
        Return True
    End Function

    Private Sub BoutonsBareme_AjouterClick() Handles BoutonsBareme.AjouterClick
        If Not IsBaremeModifiable() Then
            BoutonsBareme.Cancel = True
            Exit Sub
        End If
        grdBareme.ModeEdit = ModeEdit.ModeAjout
        ModeControlAide(True)
        grdBareme.Bands(0).AddNew()
        grdBareme.CellFocus(grdBareme.Rows.Count - 1, "Bareme_Lib")
    End Sub

    Private Sub BoutonsBareme_ModifierClick() Handles BoutonsBareme.ModifierClick
        If Not IsBaremeModifiable() Then
            BoutonsBareme.Cancel = True
            Exit Sub
        End If
        grdBareme.ModeEdit = ModeEdit.ModeModif
        ModeControlAide(True)
    End Sub
#End Region

End Class
