' Prepares the form on load and reacts to visibility changes: showing it clears the add and edit
' flags, while hiding it after an add, when hosted in a parent, calls AfficheFrmCompte.
Option Strict Off
Option Explicit On
Imports VELRELIA.Data

Imports Infragistics.Win

Partial Public Class frmEtab
    Inherits VELRELIA.Forms.FormTS

    Private Sub frmEtab_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.UltraLabel2.Text = Environnement.Environnement.GetCurrencySymbol()

        ' The handler is attached at load time, so tab changes before loading do not reach it.
        AddHandler Me.tabEtab.SelectedTabChanged, AddressOf Me.tabEtab_SelectedTabChanged

    End Sub

    Private Sub frmEtab_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged

        'TTR-3449 / Seconde sélection : Me.visible à true => bAjout et bModif passe à false
        If Me.Visible Then

            bModif = False
            bAjout = False

        Else 'Me.Visible est à FALSE
            ' Only the add case acts here, so an edit alone passes this check but does nothing.
            If bModif OrElse bAjout Then
                ' Without a parent container, hiding the form after an add does not call
                ' AfficheFrmCompte.
                If bAjout AndAlso MyBase.Parent IsNot Nothing Then
                    Me.AfficheFrmCompte()
                End If
            End If
        End If
    End Sub

End Class
