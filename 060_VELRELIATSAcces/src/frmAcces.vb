' Declares the controls of an access form that inherits VELRELIA.Forms.FormTS: tab pages
' (tabPageHistorique, tabPageLecteur, tabPageGrilleType, tabPageGrille, tabPageTimer), data grids
' with edit buttons, two schedule grids framed by day and hour labels, print buttons,
' Tout/Aucun/Reprise buttons and an anti-timeback setting. Only fields and constants appear here.
' Each control field is Friend WithEvents, so handlers bind through Handles clauses, and assigning
' a new instance to a field moves those bindings to it. The DesignerGenerated attribute marks the
' class as Windows Forms designer output, so hand edits to these declarations can be lost when the
' designer regenerates them.
Imports VELRELIA.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmAcces : Inherits VELRELIA.Forms.FormTS

    ''' <summary>
    ''' Designer container for non-visual components; it is not WithEvents because the form handles
    ''' no events from it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents cmdAutorisationImprimer As VELRELIA.ControlsLook.TS_BoutonPrint
    Friend WithEvents grpPeriode As System.Windows.Forms.GroupBox
    Friend WithEvents grdHistoAcces As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents UltraLabel13 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents tabPageHistorique As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents cmdLecteurImprimer As VELRELIA.ControlsLook.TS_BoutonPrint
    Friend WithEvents tabUsageOnglet As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents cmdGrilleLecteurImprimer As VELRELIA.ControlsLook.TS_BoutonPrint
    Friend WithEvents cmdGroupeImprimer As VELRELIA.ControlsLook.TS_BoutonPrint
    ''' <summary>
    ''' tabAcces uses the VELRELIA TS_TabControl wrapper, while tabLecteur further down is a plain
    ''' UltraTabControl, so code written for one may not compile against the other.
    ''' </summary>
    Friend WithEvents tabAcces As VELRELIA.ControlsLook.TS_TabControl
    Friend WithEvents BoutonsGrilleType As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents grdGrilleType As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents pnlGrilleType As System.Windows.Forms.Panel
    Friend WithEvents tabPageGrilleType As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents lblTitreGrilleTypeDim As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrilleTypeSam As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrilleTypeVen As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrilleTypeJeu As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrilleTypeMer As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrilleTypeMar As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrilleTypeLun As Infragistics.Win.Misc.UltraLabel
    ''' <summary>
    ''' Hour labels for GrilleType run 0, 2, … 24: thirteen labels mark the edges of twelve two-hour
    ''' bands, and seven labels, Lun through Dim, head the days.
    ''' </summary>
    Friend WithEvents lblTitreGrilleType0 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrilleType2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrilleType4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrilleType6 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrilleType8 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrilleType10 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrilleType12 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrilleType14 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrilleType16 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrilleType18 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrilleType20 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrilleType22 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrilleType24 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrilleType As System.Windows.Forms.Label
    Friend WithEvents tabPageLecteur As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabLecteur As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents BoutonsLecteur As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents grdLecteur As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents lblTitreLecteur As Infragistics.Win.Misc.UltraLabel
    ''' <summary>
    ''' GrilleType and Grille are two separate TS_Grille instances, each framed by its own set of
    ''' day and hour labels.
    ''' </summary>
    Friend WithEvents GrilleType As VELRELIA.ControlsLook.TS_Grille
    Friend WithEvents tabPageGrille As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabPageTimer As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents pnlGrille As System.Windows.Forms.Panel
    Friend WithEvents pnlPouss As System.Windows.Forms.Panel
    Friend WithEvents pnlTimer As System.Windows.Forms.Panel
    Friend WithEvents Grille As VELRELIA.ControlsLook.TS_Grille
    ''' <summary>
    ''' The Grille label names switch prefix: Dim through Jeu use lblTitreGrille*, while Mer, Mar,
    ''' Lun and every hour label use lblTitreGrilleHote*, so a search on one prefix finds only part
    ''' of the set.
    ''' </summary>
    Friend WithEvents lblTitreGrilleDim As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrilleSam As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrilleVen As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrilleJeu As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrilleHoteMer As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrilleHoteMar As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrilleHoteLun As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrilleHote0 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrilleHote2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrilleHote4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrilleHote6 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrilleHote8 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrilleHote10 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrilleHote12 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrilleHote14 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrilleHote16 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrilleHote18 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrilleHote20 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrilleHote22 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrilleHote24 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkLecteur_Timer_Vacances As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents pnlGrilleHote1 As System.Windows.Forms.Panel
    ''' <summary>
    ''' Reprise, Aucun and Tout appear here and again as the cmdGroupe* buttons, giving two parallel
    ''' sets; a change to one set usually needs the same change in the other.
    ''' </summary>
    Friend WithEvents cmdAutorisationReprise As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdAutorisationAucun As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdAutorisationTout As Infragistics.Win.Misc.UltraButton
    Friend WithEvents pnlGrilleGroupe1 As System.Windows.Forms.Panel
    Friend WithEvents cmdGroupeReprise As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdGroupeAucun As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdGroupeTout As Infragistics.Win.Misc.UltraButton
    ''' <summary>
    ''' cmdConfigWeb is a plain Windows Forms Button, unlike the Infragistics UltraButtons used for
    ''' the other actions, so styling and properties differ between them.
    ''' </summary>
    Friend WithEvents cmdConfigWeb As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    ''' <summary>
    ''' NumericUpDown.Value is a Decimal, so storing it in an integer needs an explicit conversion,
    ''' and Minimum and Maximum limit what the user can enter.
    ''' </summary>
    Friend WithEvents numTempsAntiTimeBack As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkActiveAntiTimeBack As System.Windows.Forms.CheckBox
    Friend WithEvents grpAntiTimeBack As System.Windows.Forms.GroupBox
    Friend WithEvents lblInfoAccesLibre As System.Windows.Forms.Label

#Region " Variables declaration "

    ' The "All presence" period
    Private Const C_Tout As String = "111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111" ' 6x16 =  96
    ''' <summary>
    ''' All-zero partner of the all-one C_Tout pattern, with one flag per character, so a string
    ''' assigned from either constant has every flag clear or every flag set.
    ''' </summary>
    Private Const C_Aucun As String = "000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000"

    ''' <summary>
    ''' French user-facing text held in one constant, so every place that shows it stays identical
    ''' when the wording changes.
    ''' </summary>
    Private Const TEXT_CONFIG_WEB As String = "Voir config. web"
#End Region

#Region " Function declaration "

#End Region

End Class
