' Configures the application's global settings in a popup form organised in tabs (modules,
' configuration, messaging, proxy). On load, the modify button is limited to administrators, the
' month list is filled, and each tab's data is read in turn. When the user clicks modify, only the
' selected tab's controls are enabled and the other tabs are disabled, so one tab is edited at a
' time.
Imports VELRELIA.Forms
Imports Infragistics.Win.UltraWinTabControl
Imports VELRELIA.Data
Imports VELRELIA.Data.Tables

Partial Public Class frmConfigGlobal
    Inherits PopupTS

    Private WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Private WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    ''' <summary>
    ''' These editors hold the FTP proxy's domain, address, port, user and password, separate from
    ''' the main proxy settings.
    ''' </summary>
    Private WithEvents txtProxyDomainFtp As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Private WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Private WithEvents txtProxyAddressFtp As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Private WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
    Private WithEvents txtProxyPortFtp As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Private WithEvents UltraLabel13 As Infragistics.Win.Misc.UltraLabel
    Private WithEvents UltraLabel14 As Infragistics.Win.Misc.UltraLabel
    Private WithEvents txtProxyPwdFtp As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Private WithEvents txtProxyUserFtp As Infragistics.Win.UltraWinEditors.UltraTextEditor


    Public ReadOnly Property VerifConfig() As Boolean
        Get
            Return _VerifConfig
        End Get
    End Property

    Private Sub frmConfigGlobal_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Image = Graphisme.Image.GetFromRessource("VELRELIA.Ressources.reglage5.png")
        Me.BoutonModifier.AccesBoutons(VELRELIA.Global.Droit.Administrateur)

        VELRELIA.Global.Controls.RempliCombo(VELRELIA.Global.Liste.ListeMois(), cboMoisDebutAnneeSco)


        ' Each loader fills one part of the form, and this runs only after the access rights and
        ' month list are set up.
        Me.GetModule()
        Me.GetConfig()
        Me.GetConfigGeneral()
        MemoEtatCheckBox()
        SelectListeBorne()
        SelectSMTP()
        SelectProxy()
    End Sub


    Private Sub cmdFermer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFermer.Click
        Me.Close()

    End Sub


    Private Sub BoutonModifier_ModifierClick() Handles BoutonModifier.ModifierClick
        ' Each branch enables the selected tab's controls and disables the other tabs, so edits
        ' stay within one tab until the change ends.
        If Me.tabConfig.Tabs("messagerie").Selected = True Then
            Me.pnlMessagerie.Enabled = True
            Me.tabConfig.Tabs("module").Enabled = False
            Me.tabConfig.Tabs("configuration").Enabled = False
            Me.tabConfig.Tabs("proxy").Enabled = False
            ' With no addresses chosen yet, the two responsable e-mail entries are preselected by
            ' moving them from the available list.
            If Me.lstMailSelect.Items.Count = 0 Then
                Dim index As Integer = Me.lstMailDispo.FindString("E-Mail Responsable1")
                If index >= 0 Then
                    ' The item is read before RemoveAt, because removing it shifts the indexes of
                    ' the items after it.
                    Me.lstMailSelect.Items.Add(Me.lstMailDispo.Items(index))
                    Me.lstMailDispo.Items.RemoveAt(index)
                End If
                ' The index is looked up again after the first removal, since that removal may
                ' have moved this entry.
                Dim index2 As Integer = Me.lstMailDispo.FindString("E-Mail Responsable2")
                If index2 >= 0 Then
                    Me.lstMailSelect.Items.Add(Me.lstMailDispo.Items(index2))
                    Me.lstMailDispo.Items.RemoveAt(index2)
                End If
            End If
        ElseIf Me.tabConfig.Tabs("proxy").Selected = True Then
            Me.pnlProxy.Enabled = True
            Me.pnlProxyFtp.Enabled = True
            Me.tabConfig.Tabs("module").Enabled = False
            Me.tabConfig.Tabs("configuration").Enabled = False
            Me.tabConfig.Tabs("messagerie").Enabled = False
        ElseIf Me.tabConfig.Tabs("configuration").Selected = True Then
            Me.grpConfigCommun.Enabled = True
            Me.grpMode.Enabled = True
            Me.grpFonctionnalite.Enabled = True
            Me.grpConfigGeneral.Enabled = True
            Me.tabConfig.Tabs("module").Enabled = False
            Me.tabConfig.Tabs("proxy").Enabled = False
            Me.tabConfig.Tabs("messagerie").Enabled = False
        Else
            ' The module tab needs this check to pass; if it fails, setting Cancel stops the form
            ' from entering edit mode.
            If VELRELIA.Passe.Hyper.IsHyperOk() Then
                Me.grpLicences.Enabled = True
                Me.grpBorne.Enabled = True
                Me.grpCollectivite.Enabled = True
                Me.tabConfig.Tabs("messagerie").Enabled = False
                Me.tabConfig.Tabs("proxy").Enabled = False
                ' The flag is cleared at the start of each edit of the borne group.
                bNewBornes = False
            Else
                Me.BoutonModifier.Cancel = True
            End If
        End If

    End Sub
End Class
