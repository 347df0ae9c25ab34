' Checks the backup settings on the form's service tab and lets callers open any tab by key.
' IsCheminSauvegardeValide expands date placeholders in the backup path and checks its extension.
' It then rewrites the text box in UNC form, requires a user name and password, and checks the
' expanded path while impersonating that account. Each failure selects the "service" tab, shows an
' ErrorProvider message, focuses the field and returns False.
#Region " Imports "
Imports VELRELIA.Forms
Imports VELRELIA.Validation
Imports System.Windows.Forms
Imports System.IO
Imports VELRELIA.Message
Imports VELRELIA.Config
Imports VELRELIA.Environnement
Imports System.Security.Principal
Imports VELRELIA.Base.Win32Native
#End Region

Partial Public Class frmOptions
    Inherits VELRELIA.Forms.PopupTS

#Region " Méthodes privées "

#Region " Validation "

    Private Function IsCheminSauvegardeValide() As Boolean
        ' Lowercasing first makes the placeholders and the extension check case-insensitive: for
        ' the 7th day of the third month, "%m-%d.BACKUP" becomes "03-07.backup", and %jour becomes
        ' the day name in the current culture.
        Dim CheminSauvegarde As String = txtCheminSauvegarde.Text.Trim.ToLower()
        CheminSauvegarde = CheminSauvegarde.Replace("%d", Now.ToString("dd"))
        CheminSauvegarde = CheminSauvegarde.Replace("%m", Now.ToString("MM"))
        CheminSauvegarde = CheminSauvegarde.Replace("%y", Now.ToString("yyyy"))
        CheminSauvegarde = CheminSauvegarde.Replace("%jour", Now.ToString("dddd"))


        ' Vérifie si on a le bonne extension
        If Path.GetExtension(CheminSauvegarde) <> ".backup" Then
            ' Selectionne l'onglet service
            tabOptions.Tabs.Item("service").Selected = True
            ' Active le conseil
            ErrorProvider.SetIconAlignment(lblTitreCheminSauvegarde, ErrorIconAlignment.TopLeft)
            ErrorProvider.SetError(lblTitreCheminSauvegarde, "Extension non valide (seule l'extension '.backup' est autorisée)")
            ' Donne le focu au controle
            txtCheminSauvegarde.Focus()
            Return False
        End If


        ' Only the text box is converted; the expanded local path checked below keeps its original
        ' form.
        txtCheminSauvegarde.Text = VELRELIA.IO.Disk.ConvertToUncPath(txtCheminSauvegarde.Text)

        ' The domain field is not checked and may be empty.
        If txtSauvegardeUser.Text.Length = 0 Then
            ' Selectionne l'onglet service
            tabOptions.Tabs.Item("service").Selected = True
            ' Active le conseil
            ErrorProvider.SetIconAlignment(txtSauvegardeUser, ErrorIconAlignment.MiddleRight)
            ErrorProvider.SetError(txtSauvegardeUser, "Veuillez indiquer un nom d'utilisateur")
            ' Donne le focu au controle
            txtSauvegardeUser.Focus()
            Return False
        End If

        If txtSauvegardePwd.Text.Length = 0 Then
            ' Selectionne l'onglet service
            tabOptions.Tabs.Item("service").Selected = True
            ' Active le conseil
            ErrorProvider.SetIconAlignment(txtSauvegardePwd, ErrorIconAlignment.MiddleRight)
            ErrorProvider.SetError(txtSauvegardePwd, "Veuillez indiquer un mot de passe")
            ' Donne le focu au controle
            txtSauvegardePwd.Focus()
            Return False
        End If

        Dim adm As Impersonation
        Try
            ' Utilisation de l'usurpation d'identité pour accéder au répertoires
            adm = New Impersonation(txtSauvegardeUser.Text, txtSauvegardeDomain.Text, txtSauvegardePwd.Text)
            ' Using disposes the impersonation on every exit, including the early Return False
            ' inside it.
            Using adm
                If Not VELRELIA.IO.File.IsValidFilePath(CheminSauvegarde, False) Then
                    ' Selectionne l'onglet service
                    tabOptions.Tabs.Item("service").Selected = True
                    ' Active le conseil
                    ErrorProvider.SetIconAlignment(lblTitreCheminSauvegarde, ErrorIconAlignment.TopLeft)
                    ErrorProvider.SetError(lblTitreCheminSauvegarde, "Chemin non valide")
                    ' Donne le focu au controle
                    txtCheminSauvegarde.Focus()
                    Return False
                End If
            End Using
        Catch ex As Exception
            MessageBox.Show("Erreur lors de la vérification de l'accès au chemin de sauvegarde." & ControlChars.NewLine & ControlChars.NewLine & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        Return True
    End Function


#End Region

#End Region

#Region " Méthodes publiques "


    ''' <summary>
    ''' Opens the form on a given tab, with tabName used as the key in tabOptions.Tabs.
    ''' </summary>
    Public Sub AfficheTab(ByVal tabName As String)

        ' On sélectionne l'onglet tabName
        tabOptions.Tabs.Item(tabName).Selected = True

    End Sub

#End Region

End Class
