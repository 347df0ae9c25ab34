' Declares the fields and lifetime code of a Windows Forms window built on VELRELIA.Forms.FormTS.
' The fields cover tab controls for configuration and edition pages, grids with edit-detail button
' bars, printer selectors with print buttons, option sets, filters, and date and check editors.
' Every control field is declared WithEvents, so any Handles clause in the class binds to
' whichever control object the field holds at that moment. Two ResourceManager fields and three
' Boolean flags hold the remaining per-instance state. The constructor runs InitializeComponent,
' and Dispose releases the components container before handing off to the base form.
Imports VELRELIA.Ressources.Clef
Imports VELRELIA.Ressources
Imports Infragistics.Win.UltraWinTabControl
Imports VELRELIA.Edition

Imports VELRELIA.DataClass.Biblio
Imports VELRELIA.DataClass.Clef
Imports VELRELIA.Database.Clef
Imports VELRELIA.DataClass.Session
Imports VELRELIA.Database.Session
Imports VELRELIA.DataClass.Detenteur
Imports VELRELIA.Database.Detenteur
Imports VELRELIA.DataClass.Document
Imports VELRELIA.Database.Document
Imports VELRELIA.DataClass.Document.Incunable
Imports VELRELIA.Database.Document.Incunable
Imports VELRELIA.Database.Biblio
Imports VELRELIA.Config
Imports VELRELIA.Configuration.DAO.Clef
Imports VELRELIA.DataClass.Configuration.Clef
Imports VELRELIA.Edition.Clef
Imports VELRELIA.Edition.Session
Imports VELRELIA.Edition.Document
Imports VELRELIA.ControlsLook
Imports VELRELIA.DataClass.Configuration
Imports Infragistics.Win.UltraWinToolbars
Imports VELRELIA.Database.Configuration.Clef
Imports VELRELIA.Affichage
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports VELRELIA.ControlsActif.Detenteur
Imports VELRELIA.DataClass.Configuration.Biblio
Imports VELRELIA.Edition.Detenteur

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmClef
    Inherits VELRELIA.Forms.FormTS

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each WithEvents field starts as Nothing when the object is created. Reading a member of one
    ''' before a control is assigned throws NullReferenceException, and its Handles procedures stay
    ''' detached until a control is assigned.
    ''' </summary>
    Friend WithEvents tabPageConfigClef As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabPageConfigPorte As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    ''' <summary>
    ''' Configuration pages pair a TS_Grid with a TS_BoutonsEditDetail bar, as for Clef and Porte
    ''' here. TS_Grid1 to TS_Grid9 keep designer default names and are known only by those numbers.
    ''' </summary>
    Friend WithEvents grdConfigClef As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents BoutonsConfigClef As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents grdConfigPorte As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents BoutonsConfigPorte As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    ''' <summary>
    ''' In Infragistics tab controls, a shared controls page holds controls that are displayed on
    ''' every tab of its owning tab control.
    ''' </summary>
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents tabPageDetenteur As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tabPageClef As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabPagePorte As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabPageConfiguration As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabPageEdition As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    ''' <summary>
    ''' tabEdition is a nested tab control. The four edition page fields that follow, for Clef,
    ''' Porte, Hote and Pret, each have a matching group box, option set, printer selector and print
    ''' button declared further down under the same name part.
    ''' </summary>
    Friend WithEvents tabEdition As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage2 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents tabPageEditionClef As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabPageEditionPorte As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabPageEditionHote As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabPageEditionPret As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    ''' <summary>
    ''' tabConfig is the second nested tab control. Renaming any field here breaks, at compile time,
    ''' every Handles clause and reference that uses the old name.
    ''' </summary>
    Friend WithEvents tabConfig As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage4 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents tabPageConfigCategorie As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabPageConfigFournisseur As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabPageConfigBatiment As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabPageConfigCategorieHote_Inutile As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents TS_Grid1 As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents TS_Grid2 As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents TS_Grid3 As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents cmdAttribuerClef As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdDetailPret As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraPictureBox1 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents UltraPictureBox2 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents UltraPictureBox3 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents TS_Grid4 As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents TS_Grid5 As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents TS_Grid6 As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents TS_Grid7 As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents TS_Grid8 As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents TS_Grid9 As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents BoutonsConfigBatiment As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents grdConfigCategorie As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents BoutonsConfigCategorie As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents grdConfigFournisseur As VELRELIA.ControlsLook.TS_Grid
    ''' <summary>
    ''' Printing always comes as a TS_SelectPrinter beside a TS_BoutonPrint, with one pair per
    ''' edition page. TS_SelectPrinter1 and TS_BoutonPrint1 form a fifth pair with designer default
    ''' names.
    ''' </summary>
    Friend WithEvents cboEditionHoteImprimante As VELRELIA.ControlsLook.TS_SelectPrinter
    Friend WithEvents cmdEditionHoteImprimer As VELRELIA.ControlsLook.TS_BoutonPrint
    Friend WithEvents grpEditionHote As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' An UltraOptionSet lets at most one of its items be checked at a time, so each edition page
    ''' offers one choice per option set.
    ''' </summary>
    Friend WithEvents optEditionHote As Infragistics.Win.UltraWinEditors.UltraOptionSet
    ''' <summary>
    ''' There are four TS_Filtrer controls, each named after a list. Their events reach this form
    ''' only through Handles procedures on these exact fields.
    ''' </summary>
    Friend WithEvents filterHoteListeClefsDetenues As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents filterHoteListeSimplifieDetenteurs As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents filterHoteListeDetailDetenteurs As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents filterHoteListePortesOuvertes As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents grpEditionClef As System.Windows.Forms.GroupBox
    Friend WithEvents optEditionClef As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents grpImprimanteClef As System.Windows.Forms.GroupBox
    Friend WithEvents cboEditionClefImprimante As VELRELIA.ControlsLook.TS_SelectPrinter
    Friend WithEvents cmdEditionClefImprimer As VELRELIA.ControlsLook.TS_BoutonPrint
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblTitreEditionClefCategorie As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreEditionClefFamille As Infragistics.Win.Misc.UltraLabel
    ''' <summary>
    ''' UltraCombo is the Infragistics grid-backed drop-down, so these combos show rows with columns
    ''' rather than a flat list of strings.
    ''' </summary>
    Friend WithEvents cboEditionClefCategorie As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cboEditionClefFamille As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cboEditionPorteBatiment As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents grpImprimantePorte As System.Windows.Forms.GroupBox
    Friend WithEvents cboEditionPorteImprimante As VELRELIA.ControlsLook.TS_SelectPrinter
    Friend WithEvents cmdEditionPorteImprimer As VELRELIA.ControlsLook.TS_BoutonPrint
    Friend WithEvents cboEditionPortePorte As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents TS_SelectPrinter1 As VELRELIA.ControlsLook.TS_SelectPrinter
    Friend WithEvents TS_BoutonPrint1 As VELRELIA.ControlsLook.TS_BoutonPrint
    Friend WithEvents grpEditionPorte As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents optEditionPorte As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents grpEditionPret As System.Windows.Forms.GroupBox
    Friend WithEvents optEditionPret As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents grpImprimantePret As System.Windows.Forms.GroupBox
    Friend WithEvents cboEditionPretImprimante As VELRELIA.ControlsLook.TS_SelectPrinter
    Friend WithEvents cmdEditionPretImprimer As VELRELIA.ControlsLook.TS_BoutonPrint
    Friend WithEvents grdEditionPret As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents chkEditionPretExpireOnly As System.Windows.Forms.CheckBox
    Friend WithEvents lblAlerteRestitutionsAttendues As System.Windows.Forms.Label
    Friend WithEvents imgAlerteRestitutionsAttendues As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents cmdEditionPretRestitutionRTF As VELRELIA.ControlsLook.TS_BoutonEditer
    Friend WithEvents cmdEditionPretAttestationRTF As VELRELIA.ControlsLook.TS_BoutonEditer
    Friend WithEvents cmdEditionPretDetailPret As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraPictureBox10 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents UltraPictureBox12 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents UltraPictureBox14 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents UltraPictureBox13 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents UltraPictureBox16 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents UltraPictureBox15 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    ''' <summary>
    ''' The Value property of UltraDateTimeEditor is typed Object rather than Date, so code reading
    ''' dtDateExpiration has to convert it and allow for no date being set.
    ''' </summary>
    Friend WithEvents dtDateExpiration As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents chkHoteSupprime As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' A single ToolTip component can supply hover text for any number of controls on the form. The
    ''' text is set separately for each control through SetToolTip.
    ''' </summary>
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' The Visa buttons sit beside the plain RTF buttons for restitution and attestation, which
    ''' gives two TS_BoutonEditer controls for each.
    ''' </summary>
    Friend WithEvents cmdEditionPretRestitutionRTFVisa As VELRELIA.ControlsLook.TS_BoutonEditer
    Friend WithEvents cmdEditionPretAttestationRTFVisa As VELRELIA.ControlsLook.TS_BoutonEditer

    'Variables pour la gestion des ressources
    Private rmLibelle As System.Resources.ResourceManager = New System.Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSClef", GetType(VELRELIA.Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Both managers read from the assembly that defines VELRELIA.Ressources.Ressources, each under
    ''' its own base name. Creating them does not check that the base name exists. A wrong name
    ''' fails with MissingManifestResourceException only at the first lookup, not when the form is
    ''' built.
    ''' </summary>
    Private rmMessage As System.Resources.ResourceManager = New System.Resources.ResourceManager("VELRELIA.Ressources.Message_TSClef", GetType(VELRELIA.Ressources.Ressources).Assembly)

    ''' <summary>
    ''' The three flags are independent of each other, one per list by name (Hote, Clef, Porte).
    ''' Each starts False for every new form instance and belongs to that instance alone.
    ''' </summary>
    Private _bAttendreAvantMajListeHote As Boolean = False
    Private _bAttendreAvantMajListeClef As Boolean = False
    Private _bAttendreAvantMajListePorte As Boolean = False

    ''' <summary>
    ''' The constructor does nothing beyond InitializeComponent, so work that depends on the
    ''' controls belongs after this call. Code placed before it would find the WithEvents fields
    ''' still Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is released only on an explicit Dispose (disposing True), because on the
        ' finalizer path managed objects may already be finalized. AndAlso skips the call when no
        ' container was created, which avoids a NullReferenceException.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs on both paths, so FormTS and Form release their own resources,
        ' including the window handle, whatever the disposing flag.
        MyBase.Dispose(disposing)
    End Sub
End Class
