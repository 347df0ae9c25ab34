Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinMaskedEdit
Imports Infragistics.Win.UltraWinEditors

Imports Ressources
Imports ObjetTS
Imports VELRELIA.Forms
Imports VELRELIA.ControlsLook
Imports VELRELIA.Data
Imports VELRELIA.Objet
Imports VELRELIA.BasesAnnexes
Imports Vue=VELRELIA.Data.Vue
Imports tspcwTLV35
Imports System.Windows.Forms

''' <summary>
''' Fenêtre de la Fiche Qualification Ecriture
''' </summary>
''' <remarks>Fenêtre de la Fiche Qualification Ecriture</remarks>
Partial Public Class frmFQE
    Inherits FormTS

#Region " Interface du controle sur la fiche qualification ligne"
    ''' <summary>
    ''' With Saisie True every tab but the selected one is disabled, so entry cannot be left by
    ''' switching tabs; False enables them all again. The selected tab always stays enabled.
    ''' </summary>
    Private Sub ModeControlFQE(ByVal Saisie As Boolean)
        Dim Tab As UltraTab
        For Each Tab In Me.tabFQE.Tabs
            If Tab.Selected Then
                Tab.Enabled = True
            Else
                Tab.Enabled = Not Saisie
            End If
        Next

        Select Case Me.tabFQE.SelectedTab.Key
            Case "Edition"
            Case "Historique"
        End Select
        Return
    End Sub
#End Region

#Region " Structure de la fiche"


    Private Sub ChargeTabFQE()
        ' mettre a jour le tag de l'Item selectionner lui affecter true 
        Me.tabFQE.SelectedTab.Tag = True
        ' Tag is already True here, so a key other than Edition or Historique is marked loaded
        ' without loading anything.
        Select Case Me.tabFQE.SelectedTab.Key
            Case "Edition"
                ChargeTabPageEdition()
            Case "Historique"
                ChargeTabPageHistorique()
        End Select
        ' After loading, all tabs are enabled again.
        ModeControlFQE(False)
    End Sub 'ChargeTabFQE

    ''' <summary>
    ''' petite procedure du reset de tab afin de rafraichir les elements
    ''' </summary>
    ''' <remarks> parcourir tous les tab pour les initialiser sauf le tab active</remarks>
    Private Sub ResetTab()
        For i As Integer = 0 To Me.tabFQE.Tabs.Count - 1
            Me.tabFQE.Tabs(i).Tag = False
        Next
        ' Only the other tabs stay flagged False.
        Me.tabFQE.SelectedTab.Tag = True
    End Sub

#End Region


End Class
