' Lazily loads the form's tab pages and exports data to ValraZo servers. At load, handlers are
' attached to three tab controls, and switching tabs on the main control calls its loader only
' while the selected tab's Tag is Nothing or False. The export button synchronizes only from a
' client PC, refreshes the last-sync date on success, and shows any error in a message box.
Imports VELRELIA.Global
Imports VELRELIA.Environnement
Imports VELRELIA.Passe
Imports VELRELIA.Ressources.Constantes


Partial Public Class frmCollectivite
    Inherits VELRELIA.Forms.FormTS

    Private Shared _PropagerInfos_Error As String = ""
    Public Shared AlsaceTarifRegionForfait As String = "AlsaceTarifRegionForfait"

    Private Sub frmCollectivite_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Attached here rather than through Handles, so these handlers run only for tab changes
        ' made after the form has loaded.
        AddHandler tabCollectivite.SelectedTabChanged, AddressOf tabCollectivite_SelectedTabChanged
        AddHandler tabValraZo.SelectedTabChanged, AddressOf tabValraZo_SelectedTabChanged
        AddHandler tabAlsace.SelectedTabChanged, AddressOf tabAlsace_SelectedTabChanged
    End Sub

    Private Sub tabCollectivite_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs)
        ' Any Tag other than Nothing or False skips the loader.
        If tabCollectivite.SelectedTab.Tag Is Nothing OrElse tabCollectivite.SelectedTab.Tag = False Then
            ChargeTabCollectivite()
        End If
    End Sub

    Private Sub tabValraZo_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs)
        ' Same rule as the main tab control: the ValraZo sub-tab loads only while its Tag is
        ' Nothing or False.
        If tabValraZo.SelectedTab.Tag Is Nothing OrElse tabValraZo.SelectedTab.Tag = False Then
            ChargeTabValraZo()
        End If
    End Sub

#Region "Export ValraZo"

    Private Sub cmdExporterValraZo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExporterValraZo.Click
        Try
            If Environnement.Environnement.IsPcClient(Proxy) Then
                Dim IdVersionRegionale As Integer = -1

                'Maintenant on propage sur tous les sites (consos, produits et paramtres)
                If VELRELIA.Web.CollectiviteValraZo.ExecuterSynchroVersServeursValraZo(IdVersionRegionale, True) Then
                    ActualiserDateDerniereSynchroValraZo()
                End If
            Else
                ' Caught just below, so a non-client computer sees this text in an error box and
                ' no synchronization runs.
                Throw New Exception("Cette fonctionnalité ne doit pas être utilisée par un ordinateur VELRELIA")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region


End Class
