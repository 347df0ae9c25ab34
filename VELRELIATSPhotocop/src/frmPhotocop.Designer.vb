<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPhotocop
    Inherits VELRELIA.Forms.FormTS

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Me.tabPhotocop = New VELRELIA.ControlsLook.TS_TabControl(Me.components)
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.tabPageHistorique = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.tabPageEdition = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.tabPageConfig = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.tsPeriodeHisto = New VELRELIA.ControlsLook.TS_Periode
        Me.grdHisto = New VELRELIA.ControlsLook.TS_Grid
        Me.tsPeriodeEdition = New VELRELIA.ControlsLook.TS_Periode
        Me.grdEdition = New VELRELIA.ControlsLook.TS_Grid
        Me.grdConfig = New VELRELIA.ControlsLook.TS_Grid
        Me.cmdAutoriser = New System.Windows.Forms.Button
        Me.cmdInterdire = New System.Windows.Forms.Button
        Me.pnlForm.SuspendLayout()
        Me.tabPhotocop.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabPageHistorique
        '
        Me.tabPageHistorique.Controls.Add(Me.tsPeriodeHisto)
        Me.tabPageHistorique.Controls.Add(Me.grdHisto)
        Me.tabPageHistorique.Name = "tabPageHistorique"
        Me.tabPageHistorique.Size = New System.Drawing.Size(988, 543)
        Me.tsPeriodeHisto.Location = New System.Drawing.Point(8, 8)
        Me.tsPeriodeHisto.Name = "tsPeriodeHisto"
        Me.grdHisto.Location = New System.Drawing.Point(8, 70)
        Me.grdHisto.Name = "grdHisto"
        Me.grdHisto.Size = New System.Drawing.Size(970, 465)
        Me.grdHisto.AfficheImprimer = True
        '
        'tabPageEdition
        '
        Me.tabPageEdition.Controls.Add(Me.tsPeriodeEdition)
        Me.tabPageEdition.Controls.Add(Me.grdEdition)
        Me.tabPageEdition.Name = "tabPageEdition"
        Me.tabPageEdition.Size = New System.Drawing.Size(988, 543)
        Me.tsPeriodeEdition.Location = New System.Drawing.Point(8, 8)
        Me.tsPeriodeEdition.Name = "tsPeriodeEdition"
        Me.grdEdition.Location = New System.Drawing.Point(8, 70)
        Me.grdEdition.Name = "grdEdition"
        Me.grdEdition.Size = New System.Drawing.Size(970, 465)
        Me.grdEdition.AfficheImprimer = True
        '
        'tabPageConfig
        '
        Me.tabPageConfig.Controls.Add(Me.grdConfig)
        Me.tabPageConfig.Controls.Add(Me.cmdAutoriser)
        Me.tabPageConfig.Controls.Add(Me.cmdInterdire)
        Me.tabPageConfig.Name = "tabPageConfig"
        Me.tabPageConfig.Size = New System.Drawing.Size(988, 543)
        Me.grdConfig.Location = New System.Drawing.Point(8, 8)
        Me.grdConfig.Name = "grdConfig"
        Me.grdConfig.Size = New System.Drawing.Size(970, 490)
        Me.cmdAutoriser.Location = New System.Drawing.Point(8, 506)
        Me.cmdAutoriser.Name = "cmdAutoriser"
        Me.cmdAutoriser.Size = New System.Drawing.Size(200, 28)
        Me.cmdAutoriser.Text = "Admettre la sélection"
        Me.cmdInterdire.Location = New System.Drawing.Point(216, 506)
        Me.cmdInterdire.Name = "cmdInterdire"
        Me.cmdInterdire.Size = New System.Drawing.Size(200, 28)
        Me.cmdInterdire.Text = "Refuser la sélection"
        '
        'tabPhotocop
        '
        Me.tabPhotocop.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabPhotocop.Controls.Add(Me.tabPageHistorique)
        Me.tabPhotocop.Controls.Add(Me.tabPageEdition)
        Me.tabPhotocop.Controls.Add(Me.tabPageConfig)
        Me.tabPhotocop.Location = New System.Drawing.Point(0, 0)
        Me.tabPhotocop.Name = "tabPhotocop"
        Me.tabPhotocop.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabPhotocop.Size = New System.Drawing.Size(992, 569)
        UltraTab1.Key = "Historique"
        UltraTab1.TabPage = Me.tabPageHistorique
        UltraTab1.Text = "Historique"
        UltraTab2.Key = "Edition"
        UltraTab2.TabPage = Me.tabPageEdition
        UltraTab2.Text = "Edition"
        UltraTab3.Key = "Configuration"
        UltraTab3.TabPage = Me.tabPageConfig
        UltraTab3.Text = "Configuration"
        Me.tabPhotocop.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3})
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        '
        'frmPhotocop
        '
        Me.pnlForm.Controls.Add(Me.tabPhotocop)
        Me.ClientSize = New System.Drawing.Size(1000, 600)
        Me.Name = "frmPhotocop"
        Me.Text = "Photocopies"
        Me.tabPhotocop.ResumeLayout(False)
        Me.pnlForm.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents tabPhotocop As VELRELIA.ControlsLook.TS_TabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents tabPageHistorique As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabPageEdition As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabPageConfig As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tsPeriodeHisto As VELRELIA.ControlsLook.TS_Periode
    Friend WithEvents grdHisto As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents tsPeriodeEdition As VELRELIA.ControlsLook.TS_Periode
    Friend WithEvents grdEdition As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents grdConfig As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents cmdAutoriser As System.Windows.Forms.Button
    Friend WithEvents cmdInterdire As System.Windows.Forms.Button

End Class
