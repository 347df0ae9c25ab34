' Adds two main-window commands: one sets the computer clock from internet time, showing a wait
' cursor and progress bar while it runs, and one opens the group window through the shared
' AfficherForm helper.
Imports System.Data.OleDb
Imports VELRELIA.Affichage
Imports VELRELIA.Conversion
Imports VELRELIA.Database
Imports VELRELIA.Environnement
Imports VELRELIA.EspaceNum
Imports VELRELIA.Forms
Imports VELRELIA.Global
Imports VELRELIA.Graphisme
Imports VELRELIA.IO.INIFiles
Imports VELRELIA.Passe
Imports VELRELIA.Port
Imports VELRELIA.TSAnnexe.frmCantEnCours
Imports VELRELIA.TSArticleAVendre
Imports VELRELIA.TSBail
Imports VELRELIA.TSCantineGeree.frmCantine
Imports VELRELIA.TSCollectivite
Imports VELRELIA.TSCompta
Imports VELRELIA.TSEtiquette
Imports VELRELIA.TSGlobal
Imports VELRELIA.TSJet
Imports VELRELIA.TSPhotocop
Imports VELRELIA.TSResto
Imports VELRELIA.TSRetard
Imports VELRELIA.TSReserv.frmIRC
Imports VELRELIA.TSSondage
Imports VELRELIA.Validation
Imports VELRELIA.Web
Partial Public Class frmMain
    Inherits Form

    Private Delegate Sub CloseCallback()

#Region "Form Methods"

    Sub SynchroHeure()
        Cursor.Current = Curseur(Curseurs.Sablier)
        _ProgressBar.AffichProgressBar(rmMessage.GetString(Name & ".SynchroHeure"))
        Try
            ' When there is no connection the clock is left unchanged and no message is shown.
            If Internet.IsConnected Then
                SetDateTime(Internet.GetInternetTime)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' Because the Catch handles every exception, the cursor and progress bar are restored
        ' after both success and failure.
        Cursor.Current = Curseur(Curseurs.Fleche)
        _ProgressBar.Visible = False
    End Sub

    Sub Groupe()
        ' The frmGroupe type is passed along with the fGroupe field it pairs with.
        AfficherForm(fGroupe, GetType(frmGroupe))
    End Sub

#End Region

End Class
