#Region "Imports"
Imports VELRELIA.Conversion
Imports VELRELIA.Global
Imports VELRELIA.Forms
Imports VELRELIA.DataAccess
Imports VELRELIA.BusinessEntity


Imports Infragistics.Win
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Shared
Imports System.ComponentModel

Imports Infragistics.Win.ValueListItem


#End Region
Partial Public Class frmClef
    Inherits FormTS


#Region " Code généré par le Concepteur Windows Form "

    'REMARQUE : la déclaration suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem37 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem35 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem34 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem18 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem36 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem38 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem39 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem19 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem20 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem21 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem22 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem14 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem15 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem16 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance80 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem11 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem12 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem13 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem17 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmClef))
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance62 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab11 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab15 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab16 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab17 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Appearance63 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab18 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab19 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab28 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab29 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab6 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Appearance58 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance59 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance61 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab7 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Me.tabPageEditionHote = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.grpEditionHote = New System.Windows.Forms.GroupBox()
        Me.filterHoteListePortesOuvertes = New VELRELIA.ControlsActif.TS_Filtrer()
        Me.filterHoteListeSimplifieDetenteurs = New VELRELIA.ControlsActif.TS_Filtrer()
        Me.filterHoteListeDetailDetenteurs = New VELRELIA.ControlsActif.TS_Filtrer()
        Me.filterHoteListeClefsDetenues = New VELRELIA.ControlsActif.TS_Filtrer()
        Me.optEditionHote = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.grpImprimanteHote = New System.Windows.Forms.GroupBox()
        Me.cboEditionHoteImprimante = New VELRELIA.ControlsLook.TS_SelectPrinter()
        Me.cmdEditionHoteImprimer = New VELRELIA.ControlsLook.TS_BoutonPrint()
        Me.tabPageEditionClef = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.grpEditionClef = New System.Windows.Forms.GroupBox()
        Me.cboEditionClefFamille = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cboEditionClefCategorie = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblTitreEditionClefFamille = New Infragistics.Win.Misc.UltraLabel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblTitreEditionClefCategorie = New Infragistics.Win.Misc.UltraLabel()
        Me.optEditionClef = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.grpImprimanteClef = New System.Windows.Forms.GroupBox()
        Me.cboEditionClefImprimante = New VELRELIA.ControlsLook.TS_SelectPrinter()
        Me.cmdEditionClefImprimer = New VELRELIA.ControlsLook.TS_BoutonPrint()
        Me.tabPageEditionPorte = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.grpEditionPorte = New System.Windows.Forms.GroupBox()
        Me.cboEditionPorteBatiment = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.cboEditionPortePorte = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.optEditionPorte = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.grpImprimantePorte = New System.Windows.Forms.GroupBox()
        Me.cboEditionPorteImprimante = New VELRELIA.ControlsLook.TS_SelectPrinter()
        Me.cmdEditionPorteImprimer = New VELRELIA.ControlsLook.TS_BoutonPrint()
        Me.tabPageEditionPret = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.cmdEditionPretDetailPret = New Infragistics.Win.Misc.UltraButton()
        Me.chkHoteSupprime = New System.Windows.Forms.CheckBox()
        Me.chkEditionPretExpireOnly = New System.Windows.Forms.CheckBox()
        Me.grdEditionPret = New VELRELIA.ControlsLook.TS_Grid()
        Me.grpEditionPret = New System.Windows.Forms.GroupBox()
        Me.cmdEditionPretAttestationRTFVisa = New VELRELIA.ControlsLook.TS_BoutonEditer()
        Me.cmdEditionPretRestitutionRTFVisa = New VELRELIA.ControlsLook.TS_BoutonEditer()
        Me.dtDateExpiration = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.cmdEditionPretRestitutionRTF = New VELRELIA.ControlsLook.TS_BoutonEditer()
        Me.cmdEditionPretAttestationRTF = New VELRELIA.ControlsLook.TS_BoutonEditer()
        Me.optEditionPret = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.grpImprimantePret = New System.Windows.Forms.GroupBox()
        Me.cboEditionPretImprimante = New VELRELIA.ControlsLook.TS_SelectPrinter()
        Me.cmdEditionPretImprimer = New VELRELIA.ControlsLook.TS_BoutonPrint()
        Me.tabPageConfigBatiment = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cboEtabConfigBatiment = New VELRELIA.ControlsLook.TS_ComboEtab()
        Me.grdConfigBatiment = New VELRELIA.ControlsLook.TS_Grid()
        Me.BoutonsConfigBatiment = New VELRELIA.ControlsLook.TS_BoutonsEditDetail()
        Me.tabPageConfigCategorie = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.grdConfigCategorie = New VELRELIA.ControlsLook.TS_Grid()
        Me.BoutonsConfigCategorie = New VELRELIA.ControlsLook.TS_BoutonsEditDetail()
        Me.tabPageConfigFournisseur = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.grdConfigFournisseur = New VELRELIA.ControlsLook.TS_Grid()
        Me.BoutonsConfigFournisseur = New VELRELIA.ControlsLook.TS_BoutonsEditDetail()
        Me.tabPageConfigPorte = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.grdConfigPorte = New VELRELIA.ControlsLook.TS_Grid()
        Me.BoutonsConfigPorte = New VELRELIA.ControlsLook.TS_BoutonsEditDetail()
        Me.tabPageConfigClef = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.grdConfigClef = New VELRELIA.ControlsLook.TS_Grid()
        Me.BoutonsConfigClef = New VELRELIA.ControlsLook.TS_BoutonsEditDetail()
        Me.tabPageConfigCategorieHote_Inutile = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.tabPageDetenteur = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraPictureBox12 = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.UltraPictureBox10 = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.cboTypeHote = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cboGroupe = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.lblHoteClef = New System.Windows.Forms.Label()
        Me.lblHoteNomPrenom = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cboEtabHote = New VELRELIA.ControlsLook.TS_ComboEtab()
        Me.grdHotePorte = New VELRELIA.ControlsLook.TS_Grid()
        Me.grdHoteClef = New VELRELIA.ControlsLook.TS_Grid()
        Me.grdHoteHote = New VELRELIA.ControlsLook.TS_Grid()
        Me.UltraPictureBox1 = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.cmdAttribuerClef = New Infragistics.Win.Misc.UltraButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdDetailPret = New Infragistics.Win.Misc.UltraButton()
        Me.UltraPictureBox2 = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.UltraPictureBox3 = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.tabPageClef = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraPictureBox14 = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.UltraPictureBox13 = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.cboCategorie = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cmdAttribuerPorte = New Infragistics.Win.Misc.UltraButton()
        Me.cmdAttribuerHote = New Infragistics.Win.Misc.UltraButton()
        Me.UltraPictureBox4 = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.UltraPictureBox5 = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.UltraPictureBox6 = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.lblClefClef = New System.Windows.Forms.Label()
        Me.lblClefHote = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.grdClefPorte = New VELRELIA.ControlsLook.TS_Grid()
        Me.grdClefHote = New VELRELIA.ControlsLook.TS_Grid()
        Me.grdClefClef = New VELRELIA.ControlsLook.TS_Grid()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tabPagePorte = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraPictureBox16 = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.UltraPictureBox15 = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.cboBatiment = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cboEtabPorte = New VELRELIA.ControlsLook.TS_ComboEtab()
        Me.UltraPictureBox7 = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.UltraPictureBox8 = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.UltraPictureBox9 = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.lblPorteHote = New System.Windows.Forms.Label()
        Me.lblPortePorte = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.grdPorteHote = New VELRELIA.ControlsLook.TS_Grid()
        Me.grdPorteClef = New VELRELIA.ControlsLook.TS_Grid()
        Me.grdPortePorte = New VELRELIA.ControlsLook.TS_Grid()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.tabPageEdition = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.imgAlerteRestitutionsAttendues = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.lblAlerteRestitutionsAttendues = New System.Windows.Forms.Label()
        Me.tabEdition = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage2 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.tabPageConfiguration = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.tabConfig = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage4 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.tabClef = New VELRELIA.ControlsLook.TS_TabControl(Me.components)
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.TS_SelectPrinter1 = New VELRELIA.ControlsLook.TS_SelectPrinter()
        Me.TS_BoutonPrint1 = New VELRELIA.ControlsLook.TS_BoutonPrint()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnlForm.SuspendLayout()
        Me.tabPageEditionHote.SuspendLayout()
        Me.grpEditionHote.SuspendLayout()
        CType(Me.optEditionHote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpImprimanteHote.SuspendLayout()
        Me.tabPageEditionClef.SuspendLayout()
        Me.grpEditionClef.SuspendLayout()
        CType(Me.cboEditionClefFamille, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboEditionClefCategorie, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optEditionClef, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpImprimanteClef.SuspendLayout()
        Me.tabPageEditionPorte.SuspendLayout()
        Me.grpEditionPorte.SuspendLayout()
        CType(Me.cboEditionPorteBatiment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboEditionPortePorte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optEditionPorte, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpImprimantePorte.SuspendLayout()
        Me.tabPageEditionPret.SuspendLayout()
        Me.grpEditionPret.SuspendLayout()
        CType(Me.dtDateExpiration, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optEditionPret, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpImprimantePret.SuspendLayout()
        Me.tabPageConfigBatiment.SuspendLayout()
        Me.tabPageConfigCategorie.SuspendLayout()
        Me.tabPageConfigFournisseur.SuspendLayout()
        Me.tabPageConfigPorte.SuspendLayout()
        Me.tabPageConfigClef.SuspendLayout()
        Me.tabPageDetenteur.SuspendLayout()
        CType(Me.cboTypeHote, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboGroupe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageClef.SuspendLayout()
        CType(Me.cboCategorie, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPagePorte.SuspendLayout()
        CType(Me.cboBatiment, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageEdition.SuspendLayout()
        CType(Me.tabEdition, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabEdition.SuspendLayout()
        Me.tabPageConfiguration.SuspendLayout()
        CType(Me.tabConfig, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabConfig.SuspendLayout()
        CType(Me.tabClef, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabClef.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.tabClef)
        Me.pnlForm.Size = New System.Drawing.Size(1006, 562)
        Me.pnlForm.Controls.SetChildIndex(Me.tabClef, 0)
        '
        'tabPageEditionHote
        '
        Me.tabPageEditionHote.Controls.Add(Me.grpEditionHote)
        Me.tabPageEditionHote.Controls.Add(Me.grpImprimanteHote)
        Me.tabPageEditionHote.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageEditionHote.Name = "tabPageEditionHote"
        Me.tabPageEditionHote.Size = New System.Drawing.Size(975, 425)
        '
        'grpEditionHote
        '
        Me.grpEditionHote.BackColor = System.Drawing.Color.Transparent
        Me.grpEditionHote.Controls.Add(Me.filterHoteListePortesOuvertes)
        Me.grpEditionHote.Controls.Add(Me.filterHoteListeSimplifieDetenteurs)
        Me.grpEditionHote.Controls.Add(Me.filterHoteListeDetailDetenteurs)
        Me.grpEditionHote.Controls.Add(Me.filterHoteListeClefsDetenues)
        Me.grpEditionHote.Controls.Add(Me.optEditionHote)
        Me.grpEditionHote.Location = New System.Drawing.Point(10, 8)
        Me.grpEditionHote.Name = "grpEditionHote"
        Me.grpEditionHote.Size = New System.Drawing.Size(424, 158)
        Me.grpEditionHote.TabIndex = 26
        Me.grpEditionHote.TabStop = False
        Me.grpEditionHote.Text = "Edition"
        '
        'filterHoteListePortesOuvertes
        '
        Me.filterHoteListePortesOuvertes.Appli = VELRELIA.Global.Appli.TSClef
        Me.filterHoteListePortesOuvertes.BackColor = System.Drawing.Color.Transparent
        Me.filterHoteListePortesOuvertes.Checked = False
        Me.filterHoteListePortesOuvertes.DateDebut = New Date(CType(0, Long))
        Me.filterHoteListePortesOuvertes.DateFin = New Date(CType(0, Long))
        Me.filterHoteListePortesOuvertes.Detail = True
        Me.filterHoteListePortesOuvertes.Etab_Id = 0
        Me.filterHoteListePortesOuvertes.FicheBloque = False
        Me.filterHoteListePortesOuvertes.FicheCache = False
        Me.filterHoteListePortesOuvertes.FicheSupprime = False
        Me.filterHoteListePortesOuvertes.Fichier = Nothing
        Me.filterHoteListePortesOuvertes.FiltreBorne = False
        Me.filterHoteListePortesOuvertes.FiltreFicheBloque = False
        Me.filterHoteListePortesOuvertes.FiltreFicheCache = False
        Me.filterHoteListePortesOuvertes.FiltreFicheSupprime = False
        Me.filterHoteListePortesOuvertes.FiltreHistorique = False
        Me.filterHoteListePortesOuvertes.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.filterHoteListePortesOuvertes.Location = New System.Drawing.Point(267, 121)
        Me.filterHoteListePortesOuvertes.Name = "filterHoteListePortesOuvertes"
        Me.filterHoteListePortesOuvertes.Size = New System.Drawing.Size(145, 25)
        Me.filterHoteListePortesOuvertes.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Right
        Me.filterHoteListePortesOuvertes.TabIndex = 38
        Me.filterHoteListePortesOuvertes.WhereValue = ""
        '
        'filterHoteListeSimplifieDetenteurs
        '
        Me.filterHoteListeSimplifieDetenteurs.Appli = VELRELIA.Global.Appli.TSClef
        Me.filterHoteListeSimplifieDetenteurs.BackColor = System.Drawing.Color.Transparent
        Me.filterHoteListeSimplifieDetenteurs.Checked = False
        Me.filterHoteListeSimplifieDetenteurs.DateDebut = New Date(CType(0, Long))
        Me.filterHoteListeSimplifieDetenteurs.DateFin = New Date(CType(0, Long))
        Me.filterHoteListeSimplifieDetenteurs.Detail = True
        Me.filterHoteListeSimplifieDetenteurs.Etab_Id = 0
        Me.filterHoteListeSimplifieDetenteurs.FicheBloque = False
        Me.filterHoteListeSimplifieDetenteurs.FicheCache = False
        Me.filterHoteListeSimplifieDetenteurs.FicheSupprime = False
        Me.filterHoteListeSimplifieDetenteurs.Fichier = Nothing
        Me.filterHoteListeSimplifieDetenteurs.FiltreBorne = False
        Me.filterHoteListeSimplifieDetenteurs.FiltreFicheBloque = False
        Me.filterHoteListeSimplifieDetenteurs.FiltreFicheCache = False
        Me.filterHoteListeSimplifieDetenteurs.FiltreFicheSupprime = False
        Me.filterHoteListeSimplifieDetenteurs.FiltreHistorique = False
        Me.filterHoteListeSimplifieDetenteurs.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.filterHoteListeSimplifieDetenteurs.Location = New System.Drawing.Point(267, 87)
        Me.filterHoteListeSimplifieDetenteurs.Name = "filterHoteListeSimplifieDetenteurs"
        Me.filterHoteListeSimplifieDetenteurs.Size = New System.Drawing.Size(145, 25)
        Me.filterHoteListeSimplifieDetenteurs.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Right
        Me.filterHoteListeSimplifieDetenteurs.TabIndex = 32
        Me.filterHoteListeSimplifieDetenteurs.WhereValue = ""
        '
        'filterHoteListeDetailDetenteurs
        '
        Me.filterHoteListeDetailDetenteurs.Appli = VELRELIA.Global.Appli.TSClef
        Me.filterHoteListeDetailDetenteurs.BackColor = System.Drawing.Color.Transparent
        Me.filterHoteListeDetailDetenteurs.Checked = False
        Me.filterHoteListeDetailDetenteurs.DateDebut = New Date(CType(0, Long))
        Me.filterHoteListeDetailDetenteurs.DateFin = New Date(CType(0, Long))
        Me.filterHoteListeDetailDetenteurs.Detail = True
        Me.filterHoteListeDetailDetenteurs.Etab_Id = 0
        Me.filterHoteListeDetailDetenteurs.FicheBloque = False
        Me.filterHoteListeDetailDetenteurs.FicheCache = False
        Me.filterHoteListeDetailDetenteurs.FicheSupprime = False
        Me.filterHoteListeDetailDetenteurs.Fichier = Nothing
        Me.filterHoteListeDetailDetenteurs.FiltreBorne = False
        Me.filterHoteListeDetailDetenteurs.FiltreFicheBloque = False
        Me.filterHoteListeDetailDetenteurs.FiltreFicheCache = False
        Me.filterHoteListeDetailDetenteurs.FiltreFicheSupprime = False
        Me.filterHoteListeDetailDetenteurs.FiltreHistorique = False
        Me.filterHoteListeDetailDetenteurs.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.filterHoteListeDetailDetenteurs.Location = New System.Drawing.Point(267, 54)
        Me.filterHoteListeDetailDetenteurs.Name = "filterHoteListeDetailDetenteurs"
        Me.filterHoteListeDetailDetenteurs.Size = New System.Drawing.Size(145, 25)
        Me.filterHoteListeDetailDetenteurs.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Right
        Me.filterHoteListeDetailDetenteurs.TabIndex = 30
        Me.filterHoteListeDetailDetenteurs.WhereValue = ""
        '
        'filterHoteListeClefsDetenues
        '
        Me.filterHoteListeClefsDetenues.Appli = VELRELIA.Global.Appli.TSClef
        Me.filterHoteListeClefsDetenues.BackColor = System.Drawing.Color.Transparent
        Me.filterHoteListeClefsDetenues.Checked = False
        Me.filterHoteListeClefsDetenues.DateDebut = New Date(CType(0, Long))
        Me.filterHoteListeClefsDetenues.DateFin = New Date(CType(0, Long))
        Me.filterHoteListeClefsDetenues.Detail = True
        Me.filterHoteListeClefsDetenues.Etab_Id = 0
        Me.filterHoteListeClefsDetenues.FicheBloque = False
        Me.filterHoteListeClefsDetenues.FicheCache = False
        Me.filterHoteListeClefsDetenues.FicheSupprime = False
        Me.filterHoteListeClefsDetenues.Fichier = Nothing
        Me.filterHoteListeClefsDetenues.FiltreBorne = False
        Me.filterHoteListeClefsDetenues.FiltreFicheBloque = False
        Me.filterHoteListeClefsDetenues.FiltreFicheCache = False
        Me.filterHoteListeClefsDetenues.FiltreFicheSupprime = False
        Me.filterHoteListeClefsDetenues.FiltreHistorique = False
        Me.filterHoteListeClefsDetenues.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.filterHoteListeClefsDetenues.Location = New System.Drawing.Point(267, 20)
        Me.filterHoteListeClefsDetenues.Name = "filterHoteListeClefsDetenues"
        Me.filterHoteListeClefsDetenues.Size = New System.Drawing.Size(145, 25)
        Me.filterHoteListeClefsDetenues.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Right
        Me.filterHoteListeClefsDetenues.TabIndex = 28
        Me.filterHoteListeClefsDetenues.WhereValue = ""
        '
        'optEditionHote
        '
        Appearance12.BackColor = System.Drawing.Color.Transparent
        Appearance12.BackColorDisabled = System.Drawing.Color.Transparent
        Appearance12.FontData.BoldAsString = "False"
        Me.optEditionHote.Appearance = Appearance12
        Me.optEditionHote.BackColor = System.Drawing.Color.Transparent
        Me.optEditionHote.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        ValueListItem37.DataValue = "HoteListeClefsDetenues"
        ValueListItem37.DisplayText = "Liste des clés détenues"
        ValueListItem35.DataValue = "HoteListeDetailDetenteurs"
        ValueListItem35.DisplayText = "Liste détaillée des détenteurs de clés"
        ValueListItem34.DataValue = "HoteListeSimplifieDetenteurs"
        ValueListItem34.DisplayText = "Liste simplifiée des détenteurs de clés"
        ValueListItem18.DataValue = "HoteListePortesOuvertes"
        ValueListItem18.DisplayText = "Liste des portes ouvertes"
        Me.optEditionHote.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem37, ValueListItem35, ValueListItem34, ValueListItem18})
        Me.optEditionHote.ItemSpacingVertical = 17
        Me.optEditionHote.Location = New System.Drawing.Point(15, 20)
        Me.optEditionHote.Name = "optEditionHote"
        Me.optEditionHote.Size = New System.Drawing.Size(246, 127)
        Me.optEditionHote.TabIndex = 1
        '
        'grpImprimanteHote
        '
        Me.grpImprimanteHote.BackColor = System.Drawing.Color.Transparent
        Me.grpImprimanteHote.Controls.Add(Me.cboEditionHoteImprimante)
        Me.grpImprimanteHote.Controls.Add(Me.cmdEditionHoteImprimer)
        Me.grpImprimanteHote.Location = New System.Drawing.Point(10, 183)
        Me.grpImprimanteHote.Name = "grpImprimanteHote"
        Me.grpImprimanteHote.Size = New System.Drawing.Size(369, 66)
        Me.grpImprimanteHote.TabIndex = 24
        Me.grpImprimanteHote.TabStop = False
        Me.grpImprimanteHote.Text = "Imprimante"
        '
        'cboEditionHoteImprimante
        '
        Me.cboEditionHoteImprimante.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cboEditionHoteImprimante.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.cboEditionHoteImprimante.Location = New System.Drawing.Point(10, 27)
        Me.cboEditionHoteImprimante.Name = "cboEditionHoteImprimante"
        Me.cboEditionHoteImprimante.PrinterName = ""
        Me.cboEditionHoteImprimante.PrinterSelectedIsDefault = False
        Me.cboEditionHoteImprimante.Size = New System.Drawing.Size(219, 23)
        Me.cboEditionHoteImprimante.TabIndex = 1
        '
        'cmdEditionHoteImprimer
        '
        Me.cmdEditionHoteImprimer.BackColor = System.Drawing.Color.Transparent
        Me.cmdEditionHoteImprimer.Location = New System.Drawing.Point(260, 20)
        Me.cmdEditionHoteImprimer.Name = "cmdEditionHoteImprimer"
        Me.cmdEditionHoteImprimer.Size = New System.Drawing.Size(80, 33)
        Me.cmdEditionHoteImprimer.TabIndex = 2
        '
        'tabPageEditionClef
        '
        Me.tabPageEditionClef.Controls.Add(Me.grpEditionClef)
        Me.tabPageEditionClef.Controls.Add(Me.grpImprimanteClef)
        Me.tabPageEditionClef.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageEditionClef.Name = "tabPageEditionClef"
        Me.tabPageEditionClef.Size = New System.Drawing.Size(975, 425)
        '
        'grpEditionClef
        '
        Me.grpEditionClef.BackColor = System.Drawing.Color.Transparent
        Me.grpEditionClef.Controls.Add(Me.cboEditionClefFamille)
        Me.grpEditionClef.Controls.Add(Me.cboEditionClefCategorie)
        Me.grpEditionClef.Controls.Add(Me.lblTitreEditionClefFamille)
        Me.grpEditionClef.Controls.Add(Me.PictureBox1)
        Me.grpEditionClef.Controls.Add(Me.lblTitreEditionClefCategorie)
        Me.grpEditionClef.Controls.Add(Me.optEditionClef)
        Me.grpEditionClef.Location = New System.Drawing.Point(5, 12)
        Me.grpEditionClef.Name = "grpEditionClef"
        Me.grpEditionClef.Size = New System.Drawing.Size(547, 257)
        Me.grpEditionClef.TabIndex = 28
        Me.grpEditionClef.TabStop = False
        Me.grpEditionClef.Text = "Edition"
        '
        'cboEditionClefFamille
        '
        Appearance31.BackColor = System.Drawing.SystemColors.Window
        Appearance31.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance31.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance31.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboEditionClefFamille.Appearance = Appearance31
        Me.cboEditionClefFamille.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboEditionClefFamille.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboEditionClefFamille.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Default
        Me.cboEditionClefFamille.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboEditionClefFamille.Location = New System.Drawing.Point(382, 125)
        Me.cboEditionClefFamille.Name = "cboEditionClefFamille"
        Me.cboEditionClefFamille.Size = New System.Drawing.Size(140, 23)
        Me.cboEditionClefFamille.TabIndex = 59
        '
        'cboEditionClefCategorie
        '
        Appearance32.BackColor = System.Drawing.SystemColors.Window
        Appearance32.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance32.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance32.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboEditionClefCategorie.Appearance = Appearance32
        Me.cboEditionClefCategorie.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboEditionClefCategorie.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboEditionClefCategorie.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Default
        Me.cboEditionClefCategorie.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboEditionClefCategorie.Location = New System.Drawing.Point(382, 85)
        Me.cboEditionClefCategorie.Name = "cboEditionClefCategorie"
        Me.cboEditionClefCategorie.Size = New System.Drawing.Size(140, 23)
        Me.cboEditionClefCategorie.TabIndex = 58
        '
        'lblTitreEditionClefFamille
        '
        Appearance18.ForeColor = System.Drawing.Color.Black
        Appearance18.ForeColorDisabled = System.Drawing.Color.Black
        Appearance18.TextHAlignAsString = "Right"
        Appearance18.TextVAlignAsString = "Middle"
        Me.lblTitreEditionClefFamille.Appearance = Appearance18
        Me.lblTitreEditionClefFamille.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreEditionClefFamille.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreEditionClefFamille.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreEditionClefFamille.Location = New System.Drawing.Point(341, 129)
        Me.lblTitreEditionClefFamille.Name = "lblTitreEditionClefFamille"
        Me.lblTitreEditionClefFamille.Size = New System.Drawing.Size(35, 18)
        Me.lblTitreEditionClefFamille.TabIndex = 42
        Me.lblTitreEditionClefFamille.Text = "Clé"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(293, 20)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(12, 189)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 41
        Me.PictureBox1.TabStop = False
        '
        'lblTitreEditionClefCategorie
        '
        Appearance17.ForeColor = System.Drawing.Color.Black
        Appearance17.ForeColorDisabled = System.Drawing.Color.Black
        Appearance17.TextHAlignAsString = "Right"
        Appearance17.TextVAlignAsString = "Middle"
        Me.lblTitreEditionClefCategorie.Appearance = Appearance17
        Me.lblTitreEditionClefCategorie.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreEditionClefCategorie.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreEditionClefCategorie.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreEditionClefCategorie.Location = New System.Drawing.Point(314, 89)
        Me.lblTitreEditionClefCategorie.Name = "lblTitreEditionClefCategorie"
        Me.lblTitreEditionClefCategorie.Size = New System.Drawing.Size(62, 18)
        Me.lblTitreEditionClefCategorie.TabIndex = 39
        Me.lblTitreEditionClefCategorie.Text = "Catégorie"
        '
        'optEditionClef
        '
        Appearance25.BackColor = System.Drawing.Color.Transparent
        Appearance25.BackColorDisabled = System.Drawing.Color.Transparent
        Appearance25.FontData.BoldAsString = "False"
        Me.optEditionClef.Appearance = Appearance25
        Me.optEditionClef.BackColor = System.Drawing.Color.Transparent
        Me.optEditionClef.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        ValueListItem36.DataValue = "ClefListePorteurs"
        ValueListItem36.DisplayText = "Liste des porteurs"
        ValueListItem38.DataValue = "ClefListeDetailClefs"
        ValueListItem38.DisplayText = "Liste détaillée des clés"
        ValueListItem39.DataValue = "ClefListeQuantiteClefs"
        ValueListItem39.DisplayText = "Quantités de clés distribuées et disponibles"
        ValueListItem19.DataValue = "ClefListePortesOuvertes"
        ValueListItem19.DisplayText = "Liste des portes ouvertes"
        ValueListItem20.DataValue = "ClefListeFournisseurs"
        ValueListItem20.DisplayText = "Liste détaillée des fournisseurs"
        ValueListItem21.DataValue = "ClefListeParRangement"
        ValueListItem21.DisplayText = "Liste par lieu de rangement"
        ValueListItem22.DataValue = "ClefListeCategories"
        ValueListItem22.DisplayText = "Liste des catégories de clés"
        Me.optEditionClef.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem36, ValueListItem38, ValueListItem39, ValueListItem19, ValueListItem20, ValueListItem21, ValueListItem22})
        Me.optEditionClef.ItemSpacingVertical = 17
        Me.optEditionClef.Location = New System.Drawing.Point(15, 20)
        Me.optEditionClef.Name = "optEditionClef"
        Me.optEditionClef.Size = New System.Drawing.Size(272, 224)
        Me.optEditionClef.TabIndex = 1
        '
        'grpImprimanteClef
        '
        Me.grpImprimanteClef.BackColor = System.Drawing.Color.Transparent
        Me.grpImprimanteClef.Controls.Add(Me.cboEditionClefImprimante)
        Me.grpImprimanteClef.Controls.Add(Me.cmdEditionClefImprimer)
        Me.grpImprimanteClef.Location = New System.Drawing.Point(5, 275)
        Me.grpImprimanteClef.Name = "grpImprimanteClef"
        Me.grpImprimanteClef.Size = New System.Drawing.Size(369, 66)
        Me.grpImprimanteClef.TabIndex = 27
        Me.grpImprimanteClef.TabStop = False
        Me.grpImprimanteClef.Text = "Imprimante"
        '
        'cboEditionClefImprimante
        '
        Me.cboEditionClefImprimante.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cboEditionClefImprimante.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.cboEditionClefImprimante.Location = New System.Drawing.Point(10, 27)
        Me.cboEditionClefImprimante.Name = "cboEditionClefImprimante"
        Me.cboEditionClefImprimante.PrinterName = ""
        Me.cboEditionClefImprimante.PrinterSelectedIsDefault = False
        Me.cboEditionClefImprimante.Size = New System.Drawing.Size(219, 23)
        Me.cboEditionClefImprimante.TabIndex = 1
        '
        'cmdEditionClefImprimer
        '
        Me.cmdEditionClefImprimer.BackColor = System.Drawing.Color.Transparent
        Me.cmdEditionClefImprimer.Location = New System.Drawing.Point(260, 20)
        Me.cmdEditionClefImprimer.Name = "cmdEditionClefImprimer"
        Me.cmdEditionClefImprimer.Size = New System.Drawing.Size(80, 33)
        Me.cmdEditionClefImprimer.TabIndex = 2
        '
        'tabPageEditionPorte
        '
        Me.tabPageEditionPorte.Controls.Add(Me.grpEditionPorte)
        Me.tabPageEditionPorte.Controls.Add(Me.grpImprimantePorte)
        Me.tabPageEditionPorte.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageEditionPorte.Name = "tabPageEditionPorte"
        Me.tabPageEditionPorte.Size = New System.Drawing.Size(975, 425)
        '
        'grpEditionPorte
        '
        Me.grpEditionPorte.BackColor = System.Drawing.Color.Transparent
        Me.grpEditionPorte.Controls.Add(Me.cboEditionPorteBatiment)
        Me.grpEditionPorte.Controls.Add(Me.UltraLabel1)
        Me.grpEditionPorte.Controls.Add(Me.UltraLabel2)
        Me.grpEditionPorte.Controls.Add(Me.PictureBox2)
        Me.grpEditionPorte.Controls.Add(Me.cboEditionPortePorte)
        Me.grpEditionPorte.Controls.Add(Me.optEditionPorte)
        Me.grpEditionPorte.Location = New System.Drawing.Point(14, 15)
        Me.grpEditionPorte.Name = "grpEditionPorte"
        Me.grpEditionPorte.Size = New System.Drawing.Size(464, 122)
        Me.grpEditionPorte.TabIndex = 65
        Me.grpEditionPorte.TabStop = False
        Me.grpEditionPorte.Text = "Edition"
        '
        'cboEditionPorteBatiment
        '
        Appearance34.BackColor = System.Drawing.SystemColors.Window
        Appearance34.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance34.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance34.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboEditionPorteBatiment.Appearance = Appearance34
        Me.cboEditionPorteBatiment.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboEditionPorteBatiment.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboEditionPorteBatiment.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Default
        Me.cboEditionPorteBatiment.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboEditionPorteBatiment.Location = New System.Drawing.Point(299, 36)
        Me.cboEditionPorteBatiment.Name = "cboEditionPorteBatiment"
        Me.cboEditionPorteBatiment.Size = New System.Drawing.Size(140, 23)
        Me.cboEditionPorteBatiment.TabIndex = 63
        '
        'UltraLabel1
        '
        Appearance10.ForeColor = System.Drawing.Color.Black
        Appearance10.ForeColorDisabled = System.Drawing.Color.Black
        Appearance10.TextHAlignAsString = "Right"
        Appearance10.TextVAlignAsString = "Middle"
        Me.UltraLabel1.Appearance = Appearance10
        Me.UltraLabel1.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel1.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel1.Location = New System.Drawing.Point(231, 40)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(62, 18)
        Me.UltraLabel1.TabIndex = 61
        Me.UltraLabel1.Text = "Bâtiment"
        '
        'UltraLabel2
        '
        Appearance9.ForeColor = System.Drawing.Color.Black
        Appearance9.ForeColorDisabled = System.Drawing.Color.Black
        Appearance9.TextHAlignAsString = "Right"
        Appearance9.TextVAlignAsString = "Middle"
        Me.UltraLabel2.Appearance = Appearance9
        Me.UltraLabel2.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel2.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel2.Location = New System.Drawing.Point(258, 80)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(35, 18)
        Me.UltraLabel2.TabIndex = 62
        Me.UltraLabel2.Text = "Porte"
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(210, 20)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(12, 89)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 41
        Me.PictureBox2.TabStop = False
        '
        'cboEditionPortePorte
        '
        Appearance8.BackColor = System.Drawing.SystemColors.Window
        Appearance8.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance8.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance8.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboEditionPortePorte.Appearance = Appearance8
        Me.cboEditionPortePorte.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboEditionPortePorte.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboEditionPortePorte.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Default
        Me.cboEditionPortePorte.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboEditionPortePorte.Location = New System.Drawing.Point(299, 76)
        Me.cboEditionPortePorte.Name = "cboEditionPortePorte"
        Me.cboEditionPortePorte.Size = New System.Drawing.Size(140, 23)
        Me.cboEditionPortePorte.TabIndex = 64
        '
        'optEditionPorte
        '
        Appearance33.BackColor = System.Drawing.Color.Transparent
        Appearance33.BackColorDisabled = System.Drawing.Color.Transparent
        Appearance33.FontData.BoldAsString = "False"
        Me.optEditionPorte.Appearance = Appearance33
        Me.optEditionPorte.BackColor = System.Drawing.Color.Transparent
        Me.optEditionPorte.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        ValueListItem14.DataValue = "PorteListeDetailPortes"
        ValueListItem14.DisplayText = "Liste détaillée des portes"
        ValueListItem15.DataValue = "PorteListeClefs"
        ValueListItem15.DisplayText = "Liste des clés par porte"
        ValueListItem16.DataValue = "PorteListePorteurs"
        ValueListItem16.DisplayText = "Liste des porteurs par porte"
        Me.optEditionPorte.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem14, ValueListItem15, ValueListItem16})
        Me.optEditionPorte.ItemSpacingVertical = 17
        Me.optEditionPorte.Location = New System.Drawing.Point(15, 20)
        Me.optEditionPorte.Name = "optEditionPorte"
        Me.optEditionPorte.Size = New System.Drawing.Size(189, 96)
        Me.optEditionPorte.TabIndex = 1
        '
        'grpImprimantePorte
        '
        Me.grpImprimantePorte.BackColor = System.Drawing.Color.Transparent
        Me.grpImprimantePorte.Controls.Add(Me.cboEditionPorteImprimante)
        Me.grpImprimantePorte.Controls.Add(Me.cmdEditionPorteImprimer)
        Me.grpImprimantePorte.Location = New System.Drawing.Point(14, 147)
        Me.grpImprimantePorte.Name = "grpImprimantePorte"
        Me.grpImprimantePorte.Size = New System.Drawing.Size(369, 66)
        Me.grpImprimantePorte.TabIndex = 60
        Me.grpImprimantePorte.TabStop = False
        Me.grpImprimantePorte.Text = "Imprimante"
        '
        'cboEditionPorteImprimante
        '
        Me.cboEditionPorteImprimante.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cboEditionPorteImprimante.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.cboEditionPorteImprimante.Location = New System.Drawing.Point(10, 27)
        Me.cboEditionPorteImprimante.Name = "cboEditionPorteImprimante"
        Me.cboEditionPorteImprimante.PrinterName = ""
        Me.cboEditionPorteImprimante.PrinterSelectedIsDefault = False
        Me.cboEditionPorteImprimante.Size = New System.Drawing.Size(219, 23)
        Me.cboEditionPorteImprimante.TabIndex = 1
        '
        'cmdEditionPorteImprimer
        '
        Me.cmdEditionPorteImprimer.BackColor = System.Drawing.Color.Transparent
        Me.cmdEditionPorteImprimer.Location = New System.Drawing.Point(260, 20)
        Me.cmdEditionPorteImprimer.Name = "cmdEditionPorteImprimer"
        Me.cmdEditionPorteImprimer.Size = New System.Drawing.Size(80, 33)
        Me.cmdEditionPorteImprimer.TabIndex = 2
        '
        'tabPageEditionPret
        '
        Me.tabPageEditionPret.Controls.Add(Me.cmdEditionPretDetailPret)
        Me.tabPageEditionPret.Controls.Add(Me.chkHoteSupprime)
        Me.tabPageEditionPret.Controls.Add(Me.chkEditionPretExpireOnly)
        Me.tabPageEditionPret.Controls.Add(Me.grdEditionPret)
        Me.tabPageEditionPret.Controls.Add(Me.grpEditionPret)
        Me.tabPageEditionPret.Controls.Add(Me.grpImprimantePret)
        Me.tabPageEditionPret.Location = New System.Drawing.Point(2, 24)
        Me.tabPageEditionPret.Name = "tabPageEditionPret"
        Me.tabPageEditionPret.Size = New System.Drawing.Size(975, 425)
        '
        'cmdEditionPretDetailPret
        '
        Appearance38.Image = CType(resources.GetObject("Appearance38.Image"), Object)
        Me.cmdEditionPretDetailPret.Appearance = Appearance38
        Me.cmdEditionPretDetailPret.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEditionPretDetailPret.Location = New System.Drawing.Point(568, 39)
        Me.cmdEditionPretDetailPret.Name = "cmdEditionPretDetailPret"
        Me.cmdEditionPretDetailPret.Size = New System.Drawing.Size(133, 27)
        Me.cmdEditionPretDetailPret.TabIndex = 70
        Me.cmdEditionPretDetailPret.Text = "Détail de ce prêt"
        '
        'chkHoteSupprime
        '
        Me.chkHoteSupprime.AutoSize = True
        Me.chkHoteSupprime.Location = New System.Drawing.Point(247, 16)
        Me.chkHoteSupprime.Name = "chkHoteSupprime"
        Me.chkHoteSupprime.Size = New System.Drawing.Size(212, 17)
        Me.chkHoteSupprime.TabIndex = 69
        Me.chkHoteSupprime.Text = "Uniquement les hôtes supprimés"
        Me.ToolTip.SetToolTip(Me.chkHoteSupprime, "Par défaut, les hôtes supprimés ne sont pas traités." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Cochez cette case pour afficher uniquement les hôtes supprimés." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.chkHoteSupprime.UseVisualStyleBackColor = True
        '
        'chkEditionPretExpireOnly
        '
        Me.chkEditionPretExpireOnly.AutoSize = True
        Me.chkEditionPretExpireOnly.Location = New System.Drawing.Point(12, 16)
        Me.chkEditionPretExpireOnly.Name = "chkEditionPretExpireOnly"
        Me.chkEditionPretExpireOnly.Size = New System.Drawing.Size(229, 17)
        Me.chkEditionPretExpireOnly.TabIndex = 69
        Me.chkEditionPretExpireOnly.Text = "Uniquement les prêts ayant expirés"
        Me.chkEditionPretExpireOnly.UseVisualStyleBackColor = True
        '
        'grdEditionPret
        '
        Me.grdEditionPret.ActiveCell = Nothing
        Me.grdEditionPret.ActiveRow = Nothing
        Me.grdEditionPret.AfficheAjoutPanier = False
        Me.grdEditionPret.AfficheAucuneDonnee = False
        Me.grdEditionPret.AfficheExpand = False
        Me.grdEditionPret.AfficheExportExcel = False
        Me.grdEditionPret.AfficheExportMail = False
        Me.grdEditionPret.AfficheImprimer = False
        Me.grdEditionPret.AfficheLigneActive = False
        Me.grdEditionPret.AfficheNbLigne = True
        Me.grdEditionPret.AfficheNbSelect = False
        Me.grdEditionPret.AfficheRecherche = False
        Me.grdEditionPret.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdEditionPret.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdEditionPret.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdEditionPret.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdEditionPret.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdEditionPret.ColonneSelect = Nothing
        Me.grdEditionPret.ColToSearch = Nothing
        Me.grdEditionPret.ColumnsSortedByValue = CType(resources.GetObject("grdEditionPret.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdEditionPret.CreationFilter = Nothing
        Me.grdEditionPret.DataErrorCellAppearance = Appearance42
        Me.grdEditionPret.DataSource = Nothing
        Me.grdEditionPret.DefaultRowHeight = -1
        Me.grdEditionPret.ExpandDetail = True
        Me.grdEditionPret.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdEditionPret.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdEditionPret.LigneActive = 0
        Me.grdEditionPret.Location = New System.Drawing.Point(12, 39)
        Me.grdEditionPret.MarqueeText = ""
        Me.grdEditionPret.ModeEdit = VELRELIA.ControlsLook.ModeEdit.DblClick
        Me.grdEditionPret.ModeExpand = VELRELIA.ControlsLook.ModeExpand.SansDetail
        Me.grdEditionPret.Name = "grdEditionPret"
        Me.grdEditionPret.NbSelect = 0
        Me.grdEditionPret.RowSelectors = Infragistics.Win.DefaultableBoolean.Default
        Me.grdEditionPret.RowSelectorWidth = 0
        Me.grdEditionPret.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdEditionPret.RowSpacingBefore = -1
        Me.grdEditionPret.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdEditionPret.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdEditionPret.Size = New System.Drawing.Size(540, 371)
        Me.grdEditionPret.SupportThemes = Infragistics.Win.DefaultableBoolean.True
        Me.grdEditionPret.TabIndex = 68
        Me.grdEditionPret.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdEditionPret.ToolTipText = ""
        Me.grdEditionPret.UnSelectRow = True
        Me.grdEditionPret.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'grpEditionPret
        '
        Me.grpEditionPret.BackColor = System.Drawing.Color.Transparent
        Me.grpEditionPret.Controls.Add(Me.cmdEditionPretAttestationRTFVisa)
        Me.grpEditionPret.Controls.Add(Me.cmdEditionPretRestitutionRTFVisa)
        Me.grpEditionPret.Controls.Add(Me.dtDateExpiration)
        Me.grpEditionPret.Controls.Add(Me.cmdEditionPretRestitutionRTF)
        Me.grpEditionPret.Controls.Add(Me.cmdEditionPretAttestationRTF)
        Me.grpEditionPret.Controls.Add(Me.optEditionPret)
        Me.grpEditionPret.Location = New System.Drawing.Point(558, 145)
        Me.grpEditionPret.Name = "grpEditionPret"
        Me.grpEditionPret.Size = New System.Drawing.Size(409, 155)
        Me.grpEditionPret.TabIndex = 67
        Me.grpEditionPret.TabStop = False
        Me.grpEditionPret.Text = "Edition"
        '
        'cmdEditionPretAttestationRTFVisa
        '
        Me.cmdEditionPretAttestationRTFVisa.BackColor = System.Drawing.Color.Transparent
        Me.cmdEditionPretAttestationRTFVisa.ForeColor = System.Drawing.Color.Black
        Me.cmdEditionPretAttestationRTFVisa.Location = New System.Drawing.Point(340, 81)
        Me.cmdEditionPretAttestationRTFVisa.Name = "cmdEditionPretAttestationRTFVisa"
        Me.cmdEditionPretAttestationRTFVisa.SetText = "Visa"
        Me.cmdEditionPretAttestationRTFVisa.Size = New System.Drawing.Size(60, 33)
        Me.cmdEditionPretAttestationRTFVisa.TabIndex = 71
        Me.cmdEditionPretAttestationRTFVisa.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdEditionPretAttestationRTFVisa.UseAnchor = True
        '
        'cmdEditionPretRestitutionRTFVisa
        '
        Me.cmdEditionPretRestitutionRTFVisa.BackColor = System.Drawing.Color.Transparent
        Me.cmdEditionPretRestitutionRTFVisa.ForeColor = System.Drawing.Color.Black
        Me.cmdEditionPretRestitutionRTFVisa.Location = New System.Drawing.Point(340, 113)
        Me.cmdEditionPretRestitutionRTFVisa.Name = "cmdEditionPretRestitutionRTFVisa"
        Me.cmdEditionPretRestitutionRTFVisa.SetText = "Visa"
        Me.cmdEditionPretRestitutionRTFVisa.Size = New System.Drawing.Size(60, 33)
        Me.cmdEditionPretRestitutionRTFVisa.TabIndex = 72
        Me.cmdEditionPretRestitutionRTFVisa.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdEditionPretRestitutionRTFVisa.UseAnchor = True
        '
        'dtDateExpiration
        '
        Appearance80.BackColor = System.Drawing.SystemColors.Window
        Appearance80.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance80.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance80.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance80.TextHAlignAsString = "Center"
        Me.dtDateExpiration.Appearance = Appearance80
        Me.dtDateExpiration.Location = New System.Drawing.Point(241, 56)
        Me.dtDateExpiration.Name = "dtDateExpiration"
        Me.dtDateExpiration.Size = New System.Drawing.Size(111, 22)
        Me.dtDateExpiration.TabIndex = 72
        '
        'cmdEditionPretRestitutionRTF
        '
        Me.cmdEditionPretRestitutionRTF.BackColor = System.Drawing.Color.Transparent
        Me.cmdEditionPretRestitutionRTF.Location = New System.Drawing.Point(276, 113)
        Me.cmdEditionPretRestitutionRTF.Name = "cmdEditionPretRestitutionRTF"
        Me.cmdEditionPretRestitutionRTF.SetText = "Editer"
        Me.cmdEditionPretRestitutionRTF.Size = New System.Drawing.Size(60, 34)
        Me.cmdEditionPretRestitutionRTF.TabIndex = 71
        '
        'cmdEditionPretAttestationRTF
        '
        Me.cmdEditionPretAttestationRTF.BackColor = System.Drawing.Color.Transparent
        Me.cmdEditionPretAttestationRTF.Location = New System.Drawing.Point(276, 81)
        Me.cmdEditionPretAttestationRTF.Name = "cmdEditionPretAttestationRTF"
        Me.cmdEditionPretAttestationRTF.SetText = "Editer"
        Me.cmdEditionPretAttestationRTF.Size = New System.Drawing.Size(60, 34)
        Me.cmdEditionPretAttestationRTF.TabIndex = 70
        '
        'optEditionPret
        '
        Appearance44.BackColor = System.Drawing.Color.Transparent
        Appearance44.BackColorDisabled = System.Drawing.Color.Transparent
        Appearance44.FontData.BoldAsString = "False"
        Me.optEditionPret.Appearance = Appearance44
        Me.optEditionPret.BackColor = System.Drawing.Color.Transparent
        Me.optEditionPret.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        ValueListItem11.DataValue = "PretListeDetailAttributions"
        ValueListItem11.DisplayText = "Liste détaillée des attributions de clés"
        ValueListItem12.DataValue = "PretListePretsExpires"
        ValueListItem12.DisplayText = "Liste des prêts expirés après le :"
        ValueListItem13.DataValue = "LettreAttestationPretClef"
        ValueListItem13.DisplayText = "Lettres d'attestation de prêt de clés"
        ValueListItem17.DataValue = "LettreDemandeRestitutionClef"
        ValueListItem17.DisplayText = "Lettres de demande de restitution de clés"
        Me.optEditionPret.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem11, ValueListItem12, ValueListItem13, ValueListItem17})
        Me.optEditionPret.ItemSpacingVertical = 17
        Me.optEditionPret.Location = New System.Drawing.Point(15, 20)
        Me.optEditionPret.Name = "optEditionPret"
        Me.optEditionPret.Size = New System.Drawing.Size(258, 127)
        Me.optEditionPret.TabIndex = 1
        '
        'grpImprimantePret
        '
        Me.grpImprimantePret.BackColor = System.Drawing.Color.Transparent
        Me.grpImprimantePret.Controls.Add(Me.cboEditionPretImprimante)
        Me.grpImprimantePret.Controls.Add(Me.cmdEditionPretImprimer)
        Me.grpImprimantePret.Location = New System.Drawing.Point(558, 344)
        Me.grpImprimantePret.Name = "grpImprimantePret"
        Me.grpImprimantePret.Size = New System.Drawing.Size(404, 66)
        Me.grpImprimantePret.TabIndex = 66
        Me.grpImprimantePret.TabStop = False
        Me.grpImprimantePret.Text = "Imprimante"
        '
        'cboEditionPretImprimante
        '
        Me.cboEditionPretImprimante.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cboEditionPretImprimante.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.cboEditionPretImprimante.Location = New System.Drawing.Point(10, 27)
        Me.cboEditionPretImprimante.Name = "cboEditionPretImprimante"
        Me.cboEditionPretImprimante.PrinterName = ""
        Me.cboEditionPretImprimante.PrinterSelectedIsDefault = False
        Me.cboEditionPretImprimante.Size = New System.Drawing.Size(292, 23)
        Me.cboEditionPretImprimante.TabIndex = 1
        '
        'cmdEditionPretImprimer
        '
        Me.cmdEditionPretImprimer.BackColor = System.Drawing.Color.Transparent
        Me.cmdEditionPretImprimer.Location = New System.Drawing.Point(313, 20)
        Me.cmdEditionPretImprimer.Name = "cmdEditionPretImprimer"
        Me.cmdEditionPretImprimer.Size = New System.Drawing.Size(80, 33)
        Me.cmdEditionPretImprimer.TabIndex = 2
        '
        'tabPageConfigBatiment
        '
        Me.tabPageConfigBatiment.Controls.Add(Me.Label13)
        Me.tabPageConfigBatiment.Controls.Add(Me.cboEtabConfigBatiment)
        Me.tabPageConfigBatiment.Controls.Add(Me.grdConfigBatiment)
        Me.tabPageConfigBatiment.Controls.Add(Me.BoutonsConfigBatiment)
        Me.tabPageConfigBatiment.Location = New System.Drawing.Point(2, 24)
        Me.tabPageConfigBatiment.Name = "tabPageConfigBatiment"
        Me.tabPageConfigBatiment.Size = New System.Drawing.Size(976, 431)
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Trebuchet MS", 12.75!)
        Me.Label13.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label13.Location = New System.Drawing.Point(25, 10)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(92, 24)
        Me.Label13.TabIndex = 54
        Me.Label13.Text = "Bâtiments"
        '
        'cboEtabConfigBatiment
        '
        Me.cboEtabConfigBatiment.ActiveRow = Nothing
        Me.cboEtabConfigBatiment.BackColor = System.Drawing.Color.Transparent
        Me.cboEtabConfigBatiment.ConfigCommune = False
        Me.cboEtabConfigBatiment.ForeColor = System.Drawing.Color.Navy
        Me.cboEtabConfigBatiment.Location = New System.Drawing.Point(123, 11)
        Me.cboEtabConfigBatiment.Name = "cboEtabConfigBatiment"
        Me.cboEtabConfigBatiment.SelectedRow = Nothing
        Me.cboEtabConfigBatiment.Size = New System.Drawing.Size(224, 23)
        Me.cboEtabConfigBatiment.TabIndex = 9
        Me.cboEtabConfigBatiment.ToujoursVisible = False
        Me.cboEtabConfigBatiment.Value = Nothing
        '
        'grdConfigBatiment
        '
        Me.grdConfigBatiment.ActiveCell = Nothing
        Me.grdConfigBatiment.ActiveRow = Nothing
        Me.grdConfigBatiment.AfficheAjoutPanier = False
        Me.grdConfigBatiment.AfficheAucuneDonnee = False
        Me.grdConfigBatiment.AfficheExpand = False
        Me.grdConfigBatiment.AfficheExportExcel = True
        Me.grdConfigBatiment.AfficheExportMail = False
        Me.grdConfigBatiment.AfficheImprimer = False
        Me.grdConfigBatiment.AfficheLigneActive = False
        Me.grdConfigBatiment.AfficheNbLigne = True
        Me.grdConfigBatiment.AfficheNbSelect = False
        Me.grdConfigBatiment.AfficheRecherche = False
        Me.grdConfigBatiment.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdConfigBatiment.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdConfigBatiment.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdConfigBatiment.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdConfigBatiment.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdConfigBatiment.ColonneSelect = Nothing
        Me.grdConfigBatiment.ColToSearch = Nothing
        Me.grdConfigBatiment.ColumnsSortedByValue = CType(resources.GetObject("grdConfigBatiment.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdConfigBatiment.CreationFilter = Nothing
        Me.grdConfigBatiment.DataErrorCellAppearance = Appearance5
        Me.grdConfigBatiment.DataSource = Nothing
        Me.grdConfigBatiment.DefaultRowHeight = -1
        Me.grdConfigBatiment.ExpandDetail = True
        Me.grdConfigBatiment.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdConfigBatiment.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdConfigBatiment.LigneActive = 0
        Me.grdConfigBatiment.Location = New System.Drawing.Point(25, 50)
        Me.grdConfigBatiment.MarqueeText = ""
        Me.grdConfigBatiment.ModeEdit = VELRELIA.ControlsLook.ModeEdit.SansEdit
        Me.grdConfigBatiment.ModeExpand = VELRELIA.ControlsLook.ModeExpand.SansDetail
        Me.grdConfigBatiment.Name = "grdConfigBatiment"
        Me.grdConfigBatiment.NbSelect = 0
        Me.grdConfigBatiment.RowSelectors = Infragistics.Win.DefaultableBoolean.Default
        Me.grdConfigBatiment.RowSelectorWidth = 0
        Me.grdConfigBatiment.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdConfigBatiment.RowSpacingBefore = -1
        Me.grdConfigBatiment.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdConfigBatiment.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdConfigBatiment.Size = New System.Drawing.Size(322, 359)
        Me.grdConfigBatiment.SupportThemes = Infragistics.Win.DefaultableBoolean.True
        Me.grdConfigBatiment.TabIndex = 8
        Me.grdConfigBatiment.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdConfigBatiment.ToolTipText = ""
        Me.grdConfigBatiment.UnSelectRow = True
        Me.grdConfigBatiment.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'BoutonsConfigBatiment
        '
        Me.BoutonsConfigBatiment.Ajout = True
        Me.BoutonsConfigBatiment.AjoutEnabled = True
        Me.BoutonsConfigBatiment.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsConfigBatiment.Cancel = False
        Me.BoutonsConfigBatiment.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsConfigBatiment.Location = New System.Drawing.Point(365, 44)
        Me.BoutonsConfigBatiment.ModeEdit = VELRELIA.ControlsLook.ModeEdit.SansEdit
        Me.BoutonsConfigBatiment.Modification = True
        Me.BoutonsConfigBatiment.ModificationEnabled = True
        Me.BoutonsConfigBatiment.Name = "BoutonsConfigBatiment"
        Me.BoutonsConfigBatiment.Size = New System.Drawing.Size(81, 95)
        Me.BoutonsConfigBatiment.Suppression = True
        Me.BoutonsConfigBatiment.SuppressionEnabled = True
        Me.BoutonsConfigBatiment.TabIndex = 7
        Me.BoutonsConfigBatiment.TextAjouter = "Ajouter"
        Me.BoutonsConfigBatiment.TextAnnuler = "Annuler"
        Me.BoutonsConfigBatiment.TextModifier = "Modifier"
        Me.BoutonsConfigBatiment.TextSupprimer = "Supprimer"
        '
        'tabPageConfigCategorie
        '
        Me.tabPageConfigCategorie.Controls.Add(Me.Label12)
        Me.tabPageConfigCategorie.Controls.Add(Me.grdConfigCategorie)
        Me.tabPageConfigCategorie.Controls.Add(Me.BoutonsConfigCategorie)
        Me.tabPageConfigCategorie.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageConfigCategorie.Name = "tabPageConfigCategorie"
        Me.tabPageConfigCategorie.Size = New System.Drawing.Size(976, 431)
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Trebuchet MS", 12.75!)
        Me.Label12.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label12.Location = New System.Drawing.Point(25, 10)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(184, 24)
        Me.Label12.TabIndex = 53
        Me.Label12.Text = "Catégories de clés"
        '
        'grdConfigCategorie
        '
        Me.grdConfigCategorie.ActiveCell = Nothing
        Me.grdConfigCategorie.ActiveRow = Nothing
        Me.grdConfigCategorie.AfficheAjoutPanier = False
        Me.grdConfigCategorie.AfficheAucuneDonnee = False
        Me.grdConfigCategorie.AfficheExpand = False
        Me.grdConfigCategorie.AfficheExportExcel = True
        Me.grdConfigCategorie.AfficheExportMail = False
        Me.grdConfigCategorie.AfficheImprimer = False
        Me.grdConfigCategorie.AfficheLigneActive = False
        Me.grdConfigCategorie.AfficheNbLigne = True
        Me.grdConfigCategorie.AfficheNbSelect = False
        Me.grdConfigCategorie.AfficheRecherche = False
        Me.grdConfigCategorie.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdConfigCategorie.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdConfigCategorie.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdConfigCategorie.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdConfigCategorie.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdConfigCategorie.ColonneSelect = Nothing
        Me.grdConfigCategorie.ColToSearch = Nothing
        Me.grdConfigCategorie.ColumnsSortedByValue = CType(resources.GetObject("grdConfigCategorie.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdConfigCategorie.CreationFilter = Nothing
        Me.grdConfigCategorie.DataErrorCellAppearance = Appearance1
        Me.grdConfigCategorie.DataSource = Nothing
        Me.grdConfigCategorie.DefaultRowHeight = -1
        Me.grdConfigCategorie.ExpandDetail = True
        Me.grdConfigCategorie.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdConfigCategorie.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdConfigCategorie.LigneActive = 0
        Me.grdConfigCategorie.Location = New System.Drawing.Point(25, 50)
        Me.grdConfigCategorie.MarqueeText = ""
        Me.grdConfigCategorie.ModeEdit = VELRELIA.ControlsLook.ModeEdit.SansEdit
        Me.grdConfigCategorie.ModeExpand = VELRELIA.ControlsLook.ModeExpand.SansDetail
        Me.grdConfigCategorie.Name = "grdConfigCategorie"
        Me.grdConfigCategorie.NbSelect = 0
        Me.grdConfigCategorie.RowSelectors = Infragistics.Win.DefaultableBoolean.Default
        Me.grdConfigCategorie.RowSelectorWidth = 0
        Me.grdConfigCategorie.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdConfigCategorie.RowSpacingBefore = -1
        Me.grdConfigCategorie.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdConfigCategorie.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdConfigCategorie.Size = New System.Drawing.Size(322, 359)
        Me.grdConfigCategorie.SupportThemes = Infragistics.Win.DefaultableBoolean.True
        Me.grdConfigCategorie.TabIndex = 10
        Me.grdConfigCategorie.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdConfigCategorie.ToolTipText = ""
        Me.grdConfigCategorie.UnSelectRow = True
        Me.grdConfigCategorie.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'BoutonsConfigCategorie
        '
        Me.BoutonsConfigCategorie.Ajout = True
        Me.BoutonsConfigCategorie.AjoutEnabled = True
        Me.BoutonsConfigCategorie.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsConfigCategorie.Cancel = False
        Me.BoutonsConfigCategorie.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsConfigCategorie.Location = New System.Drawing.Point(365, 44)
        Me.BoutonsConfigCategorie.ModeEdit = VELRELIA.ControlsLook.ModeEdit.SansEdit
        Me.BoutonsConfigCategorie.Modification = True
        Me.BoutonsConfigCategorie.ModificationEnabled = True
        Me.BoutonsConfigCategorie.Name = "BoutonsConfigCategorie"
        Me.BoutonsConfigCategorie.Size = New System.Drawing.Size(81, 95)
        Me.BoutonsConfigCategorie.Suppression = True
        Me.BoutonsConfigCategorie.SuppressionEnabled = True
        Me.BoutonsConfigCategorie.TabIndex = 9
        Me.BoutonsConfigCategorie.TextAjouter = "Ajouter"
        Me.BoutonsConfigCategorie.TextAnnuler = "Annuler"
        Me.BoutonsConfigCategorie.TextModifier = "Modifier"
        Me.BoutonsConfigCategorie.TextSupprimer = "Supprimer"
        '
        'tabPageConfigFournisseur
        '
        Me.tabPageConfigFournisseur.Controls.Add(Me.Label14)
        Me.tabPageConfigFournisseur.Controls.Add(Me.grdConfigFournisseur)
        Me.tabPageConfigFournisseur.Controls.Add(Me.BoutonsConfigFournisseur)
        Me.tabPageConfigFournisseur.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageConfigFournisseur.Name = "tabPageConfigFournisseur"
        Me.tabPageConfigFournisseur.Size = New System.Drawing.Size(976, 431)
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Trebuchet MS", 12.75!)
        Me.Label14.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label14.Location = New System.Drawing.Point(25, 10)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(184, 24)
        Me.Label14.TabIndex = 54
        Me.Label14.Text = "Fournisseurs de clés"
        '
        'grdConfigFournisseur
        '
        Me.grdConfigFournisseur.ActiveCell = Nothing
        Me.grdConfigFournisseur.ActiveRow = Nothing
        Me.grdConfigFournisseur.AfficheAjoutPanier = False
        Me.grdConfigFournisseur.AfficheAucuneDonnee = False
        Me.grdConfigFournisseur.AfficheExpand = False
        Me.grdConfigFournisseur.AfficheExportExcel = True
        Me.grdConfigFournisseur.AfficheExportMail = False
        Me.grdConfigFournisseur.AfficheImprimer = False
        Me.grdConfigFournisseur.AfficheLigneActive = False
        Me.grdConfigFournisseur.AfficheNbLigne = True
        Me.grdConfigFournisseur.AfficheNbSelect = False
        Me.grdConfigFournisseur.AfficheRecherche = False
        Me.grdConfigFournisseur.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdConfigFournisseur.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdConfigFournisseur.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdConfigFournisseur.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdConfigFournisseur.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdConfigFournisseur.ColonneSelect = Nothing
        Me.grdConfigFournisseur.ColToSearch = Nothing
        Me.grdConfigFournisseur.ColumnsSortedByValue = CType(resources.GetObject("grdConfigFournisseur.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdConfigFournisseur.CreationFilter = Nothing
        Me.grdConfigFournisseur.DataErrorCellAppearance = Appearance2
        Me.grdConfigFournisseur.DataSource = Nothing
        Me.grdConfigFournisseur.DefaultRowHeight = -1
        Me.grdConfigFournisseur.ExpandDetail = True
        Me.grdConfigFournisseur.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdConfigFournisseur.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdConfigFournisseur.LigneActive = 0
        Me.grdConfigFournisseur.Location = New System.Drawing.Point(25, 50)
        Me.grdConfigFournisseur.MarqueeText = ""
        Me.grdConfigFournisseur.ModeEdit = VELRELIA.ControlsLook.ModeEdit.SansEdit
        Me.grdConfigFournisseur.ModeExpand = VELRELIA.ControlsLook.ModeExpand.SansDetail
        Me.grdConfigFournisseur.Name = "grdConfigFournisseur"
        Me.grdConfigFournisseur.NbSelect = 0
        Me.grdConfigFournisseur.RowSelectors = Infragistics.Win.DefaultableBoolean.Default
        Me.grdConfigFournisseur.RowSelectorWidth = 0
        Me.grdConfigFournisseur.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdConfigFournisseur.RowSpacingBefore = -1
        Me.grdConfigFournisseur.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdConfigFournisseur.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdConfigFournisseur.Size = New System.Drawing.Size(832, 359)
        Me.grdConfigFournisseur.SupportThemes = Infragistics.Win.DefaultableBoolean.True
        Me.grdConfigFournisseur.TabIndex = 10
        Me.grdConfigFournisseur.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdConfigFournisseur.ToolTipText = ""
        Me.grdConfigFournisseur.UnSelectRow = True
        Me.grdConfigFournisseur.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'BoutonsConfigFournisseur
        '
        Me.BoutonsConfigFournisseur.Ajout = True
        Me.BoutonsConfigFournisseur.AjoutEnabled = True
        Me.BoutonsConfigFournisseur.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsConfigFournisseur.Cancel = False
        Me.BoutonsConfigFournisseur.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsConfigFournisseur.Location = New System.Drawing.Point(875, 44)
        Me.BoutonsConfigFournisseur.ModeEdit = VELRELIA.ControlsLook.ModeEdit.SansEdit
        Me.BoutonsConfigFournisseur.Modification = True
        Me.BoutonsConfigFournisseur.ModificationEnabled = True
        Me.BoutonsConfigFournisseur.Name = "BoutonsConfigFournisseur"
        Me.BoutonsConfigFournisseur.Size = New System.Drawing.Size(81, 95)
        Me.BoutonsConfigFournisseur.Suppression = True
        Me.BoutonsConfigFournisseur.SuppressionEnabled = True
        Me.BoutonsConfigFournisseur.TabIndex = 9
        Me.BoutonsConfigFournisseur.TextAjouter = "Ajouter"
        Me.BoutonsConfigFournisseur.TextAnnuler = "Annuler"
        Me.BoutonsConfigFournisseur.TextModifier = "Modifier"
        Me.BoutonsConfigFournisseur.TextSupprimer = "Supprimer"
        '
        'tabPageConfigPorte
        '
        Me.tabPageConfigPorte.Controls.Add(Me.Label15)
        Me.tabPageConfigPorte.Controls.Add(Me.grdConfigPorte)
        Me.tabPageConfigPorte.Controls.Add(Me.BoutonsConfigPorte)
        Me.tabPageConfigPorte.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageConfigPorte.Name = "tabPageConfigPorte"
        Me.tabPageConfigPorte.Size = New System.Drawing.Size(976, 431)
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Trebuchet MS", 12.75!)
        Me.Label15.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label15.Location = New System.Drawing.Point(25, 10)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(184, 24)
        Me.Label15.TabIndex = 55
        Me.Label15.Text = "Fichier des Portes"
        '
        'grdConfigPorte
        '
        Me.grdConfigPorte.ActiveCell = Nothing
        Me.grdConfigPorte.ActiveRow = Nothing
        Me.grdConfigPorte.AfficheAjoutPanier = False
        Me.grdConfigPorte.AfficheAucuneDonnee = False
        Me.grdConfigPorte.AfficheExpand = False
        Me.grdConfigPorte.AfficheExportExcel = True
        Me.grdConfigPorte.AfficheExportMail = False
        Me.grdConfigPorte.AfficheImprimer = False
        Me.grdConfigPorte.AfficheLigneActive = False
        Me.grdConfigPorte.AfficheNbLigne = True
        Me.grdConfigPorte.AfficheNbSelect = False
        Me.grdConfigPorte.AfficheRecherche = False
        Me.grdConfigPorte.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdConfigPorte.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdConfigPorte.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdConfigPorte.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdConfigPorte.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdConfigPorte.ColonneSelect = Nothing
        Me.grdConfigPorte.ColToSearch = Nothing
        Me.grdConfigPorte.ColumnsSortedByValue = CType(resources.GetObject("grdConfigPorte.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdConfigPorte.CreationFilter = Nothing
        Me.grdConfigPorte.DataErrorCellAppearance = Appearance6
        Me.grdConfigPorte.DataSource = Nothing
        Me.grdConfigPorte.DefaultRowHeight = -1
        Me.grdConfigPorte.ExpandDetail = True
        Me.grdConfigPorte.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdConfigPorte.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdConfigPorte.LigneActive = 0
        Me.grdConfigPorte.Location = New System.Drawing.Point(25, 50)
        Me.grdConfigPorte.MarqueeText = ""
        Me.grdConfigPorte.ModeEdit = VELRELIA.ControlsLook.ModeEdit.SansEdit
        Me.grdConfigPorte.ModeExpand = VELRELIA.ControlsLook.ModeExpand.SansDetail
        Me.grdConfigPorte.Name = "grdConfigPorte"
        Me.grdConfigPorte.NbSelect = 0
        Me.grdConfigPorte.RowSelectors = Infragistics.Win.DefaultableBoolean.Default
        Me.grdConfigPorte.RowSelectorWidth = 0
        Me.grdConfigPorte.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdConfigPorte.RowSpacingBefore = -1
        Me.grdConfigPorte.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdConfigPorte.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdConfigPorte.Size = New System.Drawing.Size(832, 359)
        Me.grdConfigPorte.SupportThemes = Infragistics.Win.DefaultableBoolean.True
        Me.grdConfigPorte.TabIndex = 14
        Me.grdConfigPorte.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdConfigPorte.ToolTipText = ""
        Me.grdConfigPorte.UnSelectRow = True
        Me.grdConfigPorte.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'BoutonsConfigPorte
        '
        Me.BoutonsConfigPorte.Ajout = True
        Me.BoutonsConfigPorte.AjoutEnabled = True
        Me.BoutonsConfigPorte.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsConfigPorte.Cancel = False
        Me.BoutonsConfigPorte.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsConfigPorte.Location = New System.Drawing.Point(875, 44)
        Me.BoutonsConfigPorte.ModeEdit = VELRELIA.ControlsLook.ModeEdit.SansEdit
        Me.BoutonsConfigPorte.Modification = True
        Me.BoutonsConfigPorte.ModificationEnabled = True
        Me.BoutonsConfigPorte.Name = "BoutonsConfigPorte"
        Me.BoutonsConfigPorte.Size = New System.Drawing.Size(81, 95)
        Me.BoutonsConfigPorte.Suppression = True
        Me.BoutonsConfigPorte.SuppressionEnabled = True
        Me.BoutonsConfigPorte.TabIndex = 13
        Me.BoutonsConfigPorte.TextAjouter = "Ajouter"
        Me.BoutonsConfigPorte.TextAnnuler = "Annuler"
        Me.BoutonsConfigPorte.TextModifier = "Modifier"
        Me.BoutonsConfigPorte.TextSupprimer = "Supprimer"
        '
        'tabPageConfigClef
        '
        Me.tabPageConfigClef.Controls.Add(Me.Label16)
        Me.tabPageConfigClef.Controls.Add(Me.grdConfigClef)
        Me.tabPageConfigClef.Controls.Add(Me.BoutonsConfigClef)
        Me.tabPageConfigClef.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageConfigClef.Name = "tabPageConfigClef"
        Me.tabPageConfigClef.Size = New System.Drawing.Size(976, 431)
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Font = New System.Drawing.Font("Trebuchet MS", 12.75!)
        Me.Label16.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label16.Location = New System.Drawing.Point(25, 10)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(184, 24)
        Me.Label16.TabIndex = 56
        Me.Label16.Text = "Fichier des Clés"
        '
        'grdConfigClef
        '
        Me.grdConfigClef.ActiveCell = Nothing
        Me.grdConfigClef.ActiveRow = Nothing
        Me.grdConfigClef.AfficheAjoutPanier = False
        Me.grdConfigClef.AfficheAucuneDonnee = False
        Me.grdConfigClef.AfficheExpand = True
        Me.grdConfigClef.AfficheExportExcel = True
        Me.grdConfigClef.AfficheExportMail = False
        Me.grdConfigClef.AfficheImprimer = False
        Me.grdConfigClef.AfficheLigneActive = False
        Me.grdConfigClef.AfficheNbLigne = True
        Me.grdConfigClef.AfficheNbSelect = False
        Me.grdConfigClef.AfficheRecherche = False
        Me.grdConfigClef.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdConfigClef.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdConfigClef.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdConfigClef.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdConfigClef.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdConfigClef.ColonneSelect = Nothing
        Me.grdConfigClef.ColToSearch = Nothing
        Me.grdConfigClef.ColumnsSortedByValue = CType(resources.GetObject("grdConfigClef.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdConfigClef.CreationFilter = Nothing
        Me.grdConfigClef.DataErrorCellAppearance = Appearance7
        Me.grdConfigClef.DataSource = Nothing
        Me.grdConfigClef.DefaultRowHeight = -1
        Me.grdConfigClef.ExpandDetail = True
        Me.grdConfigClef.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdConfigClef.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdConfigClef.LigneActive = 0
        Me.grdConfigClef.Location = New System.Drawing.Point(25, 50)
        Me.grdConfigClef.MarqueeText = ""
        Me.grdConfigClef.ModeEdit = VELRELIA.ControlsLook.ModeEdit.SansEdit
        Me.grdConfigClef.ModeExpand = VELRELIA.ControlsLook.ModeExpand.SansDetail
        Me.grdConfigClef.Name = "grdConfigClef"
        Me.grdConfigClef.NbSelect = 0
        Me.grdConfigClef.RowSelectors = Infragistics.Win.DefaultableBoolean.Default
        Me.grdConfigClef.RowSelectorWidth = 0
        Me.grdConfigClef.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdConfigClef.RowSpacingBefore = -1
        Me.grdConfigClef.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdConfigClef.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdConfigClef.Size = New System.Drawing.Size(832, 359)
        Me.grdConfigClef.SupportThemes = Infragistics.Win.DefaultableBoolean.True
        Me.grdConfigClef.TabIndex = 12
        Me.grdConfigClef.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdConfigClef.ToolTipText = ""
        Me.grdConfigClef.UnSelectRow = True
        Me.grdConfigClef.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'BoutonsConfigClef
        '
        Me.BoutonsConfigClef.Ajout = True
        Me.BoutonsConfigClef.AjoutEnabled = True
        Me.BoutonsConfigClef.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsConfigClef.Cancel = False
        Me.BoutonsConfigClef.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsConfigClef.Location = New System.Drawing.Point(875, 44)
        Me.BoutonsConfigClef.ModeEdit = VELRELIA.ControlsLook.ModeEdit.SansEdit
        Me.BoutonsConfigClef.Modification = True
        Me.BoutonsConfigClef.ModificationEnabled = True
        Me.BoutonsConfigClef.Name = "BoutonsConfigClef"
        Me.BoutonsConfigClef.Size = New System.Drawing.Size(81, 95)
        Me.BoutonsConfigClef.Suppression = True
        Me.BoutonsConfigClef.SuppressionEnabled = True
        Me.BoutonsConfigClef.TabIndex = 11
        Me.BoutonsConfigClef.TextAjouter = "Ajouter"
        Me.BoutonsConfigClef.TextAnnuler = "Annuler"
        Me.BoutonsConfigClef.TextModifier = "Modifier"
        Me.BoutonsConfigClef.TextSupprimer = "Supprimer"
        '
        'tabPageConfigCategorieHote_Inutile
        '
        Me.tabPageConfigCategorieHote_Inutile.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageConfigCategorieHote_Inutile.Name = "tabPageConfigCategorieHote_Inutile"
        Me.tabPageConfigCategorieHote_Inutile.Size = New System.Drawing.Size(976, 431)
        '
        'tabPageDetenteur
        '
        Me.tabPageDetenteur.Controls.Add(Me.UltraPictureBox12)
        Me.tabPageDetenteur.Controls.Add(Me.UltraPictureBox10)
        Me.tabPageDetenteur.Controls.Add(Me.Label18)
        Me.tabPageDetenteur.Controls.Add(Me.cboTypeHote)
        Me.tabPageDetenteur.Controls.Add(Me.cboGroupe)
        Me.tabPageDetenteur.Controls.Add(Me.Label17)
        Me.tabPageDetenteur.Controls.Add(Me.lblHoteClef)
        Me.tabPageDetenteur.Controls.Add(Me.lblHoteNomPrenom)
        Me.tabPageDetenteur.Controls.Add(Me.Label7)
        Me.tabPageDetenteur.Controls.Add(Me.Label4)
        Me.tabPageDetenteur.Controls.Add(Me.cboEtabHote)
        Me.tabPageDetenteur.Controls.Add(Me.grdHotePorte)
        Me.tabPageDetenteur.Controls.Add(Me.grdHoteClef)
        Me.tabPageDetenteur.Controls.Add(Me.grdHoteHote)
        Me.tabPageDetenteur.Controls.Add(Me.UltraPictureBox1)
        Me.tabPageDetenteur.Controls.Add(Me.cmdAttribuerClef)
        Me.tabPageDetenteur.Controls.Add(Me.Label1)
        Me.tabPageDetenteur.Controls.Add(Me.cmdDetailPret)
        Me.tabPageDetenteur.Controls.Add(Me.UltraPictureBox2)
        Me.tabPageDetenteur.Controls.Add(Me.UltraPictureBox3)
        Me.tabPageDetenteur.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageDetenteur.Name = "tabPageDetenteur"
        Me.tabPageDetenteur.Size = New System.Drawing.Size(1002, 526)
        '
        'UltraPictureBox12
        '
        Me.UltraPictureBox12.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox12.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox12.Image = CType(resources.GetObject("UltraPictureBox12.Image"), Object)
        Me.UltraPictureBox12.Location = New System.Drawing.Point(560, 167)
        Me.UltraPictureBox12.Name = "UltraPictureBox12"
        Me.UltraPictureBox12.ScaleImage = Infragistics.Win.ScaleImage.Always
        Me.UltraPictureBox12.Size = New System.Drawing.Size(32, 38)
        Me.UltraPictureBox12.TabIndex = 61
        '
        'UltraPictureBox10
        '
        Me.UltraPictureBox10.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox10.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox10.Image = CType(resources.GetObject("UltraPictureBox10.Image"), Object)
        Me.UltraPictureBox10.Location = New System.Drawing.Point(272, 167)
        Me.UltraPictureBox10.Name = "UltraPictureBox10"
        Me.UltraPictureBox10.ScaleImage = Infragistics.Win.ScaleImage.Always
        Me.UltraPictureBox10.Size = New System.Drawing.Size(32, 38)
        Me.UltraPictureBox10.TabIndex = 52
        '
        'Label18
        '
        Me.Label18.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(16, 111)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(126, 18)
        Me.Label18.TabIndex = 59
        Me.Label18.Text = "Personnes"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboTypeHote
        '
        Appearance22.BackColor = System.Drawing.SystemColors.Window
        Appearance22.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance22.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance22.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboTypeHote.Appearance = Appearance22
        Me.cboTypeHote.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboTypeHote.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboTypeHote.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Default
        Me.cboTypeHote.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboTypeHote.Location = New System.Drawing.Point(16, 130)
        Me.cboTypeHote.Name = "cboTypeHote"
        Me.cboTypeHote.Size = New System.Drawing.Size(126, 23)
        Me.cboTypeHote.TabIndex = 58
        '
        'cboGroupe
        '
        Appearance23.BackColor = System.Drawing.SystemColors.Window
        Appearance23.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance23.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance23.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboGroupe.Appearance = Appearance23
        Me.cboGroupe.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboGroupe.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboGroupe.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Default
        Me.cboGroupe.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboGroupe.Location = New System.Drawing.Point(143, 130)
        Me.cboGroupe.Name = "cboGroupe"
        Me.cboGroupe.Size = New System.Drawing.Size(126, 23)
        Me.cboGroupe.TabIndex = 57
        '
        'Label17
        '
        Me.Label17.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(143, 111)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(126, 18)
        Me.Label17.TabIndex = 56
        Me.Label17.Text = "Groupes"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHoteClef
        '
        Me.lblHoteClef.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHoteClef.Location = New System.Drawing.Point(594, 129)
        Me.lblHoteClef.Name = "lblHoteClef"
        Me.lblHoteClef.Size = New System.Drawing.Size(251, 18)
        Me.lblHoteClef.TabIndex = 55
        Me.lblHoteClef.Text = "..."
        Me.lblHoteClef.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHoteNomPrenom
        '
        Me.lblHoteNomPrenom.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHoteNomPrenom.Location = New System.Drawing.Point(309, 129)
        Me.lblHoteNomPrenom.Name = "lblHoteNomPrenom"
        Me.lblHoteNomPrenom.Size = New System.Drawing.Size(251, 18)
        Me.lblHoteNomPrenom.TabIndex = 55
        Me.lblHoteNomPrenom.Text = "..."
        Me.lblHoteNomPrenom.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(594, 111)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(251, 18)
        Me.Label7.TabIndex = 55
        Me.Label7.Text = "Portes accessibles avec la clé"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(309, 111)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(251, 18)
        Me.Label4.TabIndex = 55
        Me.Label4.Text = "Clés détenues par"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboEtabHote
        '
        Me.cboEtabHote.ActiveRow = Nothing
        Me.cboEtabHote.BackColor = System.Drawing.Color.Transparent
        Me.cboEtabHote.ConfigCommune = False
        Me.cboEtabHote.ForeColor = System.Drawing.Color.Navy
        Me.cboEtabHote.Location = New System.Drawing.Point(212, 11)
        Me.cboEtabHote.Name = "cboEtabHote"
        Me.cboEtabHote.SelectedRow = Nothing
        Me.cboEtabHote.Size = New System.Drawing.Size(348, 23)
        Me.cboEtabHote.TabIndex = 54
        Me.cboEtabHote.ToujoursVisible = False
        Me.cboEtabHote.Value = Nothing
        '
        'grdHotePorte
        '
        Me.grdHotePorte.ActiveCell = Nothing
        Me.grdHotePorte.ActiveRow = Nothing
        Me.grdHotePorte.AfficheAjoutPanier = False
        Me.grdHotePorte.AfficheAucuneDonnee = False
        Me.grdHotePorte.AfficheExpand = False
        Me.grdHotePorte.AfficheExportExcel = False
        Me.grdHotePorte.AfficheExportMail = False
        Me.grdHotePorte.AfficheImprimer = False
        Me.grdHotePorte.AfficheLigneActive = False
        Me.grdHotePorte.AfficheNbLigne = True
        Me.grdHotePorte.AfficheNbSelect = False
        Me.grdHotePorte.AfficheRecherche = True
        Me.grdHotePorte.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdHotePorte.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdHotePorte.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdHotePorte.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdHotePorte.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdHotePorte.ColonneSelect = Nothing
        Me.grdHotePorte.ColToSearch = Nothing
        Me.grdHotePorte.ColumnsSortedByValue = CType(resources.GetObject("grdHotePorte.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdHotePorte.CreationFilter = Nothing
        Me.grdHotePorte.DataErrorCellAppearance = Appearance16
        Me.grdHotePorte.DataSource = Nothing
        Me.grdHotePorte.DefaultRowHeight = -1
        Me.grdHotePorte.ExpandDetail = True
        Me.grdHotePorte.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdHotePorte.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdHotePorte.LigneActive = 0
        Me.grdHotePorte.Location = New System.Drawing.Point(592, 153)
        Me.grdHotePorte.MarqueeText = ""
        Me.grdHotePorte.ModeEdit = VELRELIA.ControlsLook.ModeEdit.SansEdit
        Me.grdHotePorte.ModeExpand = VELRELIA.ControlsLook.ModeExpand.SansDetail
        Me.grdHotePorte.Name = "grdHotePorte"
        Me.grdHotePorte.NbSelect = 0
        Me.grdHotePorte.RowSelectors = Infragistics.Win.DefaultableBoolean.Default
        Me.grdHotePorte.RowSelectorWidth = 0
        Me.grdHotePorte.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdHotePorte.RowSpacingBefore = -1
        Me.grdHotePorte.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdHotePorte.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdHotePorte.Size = New System.Drawing.Size(253, 360)
        Me.grdHotePorte.SupportThemes = Infragistics.Win.DefaultableBoolean.True
        Me.grdHotePorte.TabIndex = 53
        Me.grdHotePorte.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdHotePorte.ToolTipText = ""
        Me.grdHotePorte.UnSelectRow = True
        Me.grdHotePorte.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'grdHoteClef
        '
        Me.grdHoteClef.ActiveCell = Nothing
        Me.grdHoteClef.ActiveRow = Nothing
        Me.grdHoteClef.AfficheAjoutPanier = False
        Me.grdHoteClef.AfficheAucuneDonnee = False
        Me.grdHoteClef.AfficheExpand = False
        Me.grdHoteClef.AfficheExportExcel = False
        Me.grdHoteClef.AfficheExportMail = False
        Me.grdHoteClef.AfficheImprimer = False
        Me.grdHoteClef.AfficheLigneActive = False
        Me.grdHoteClef.AfficheNbLigne = True
        Me.grdHoteClef.AfficheNbSelect = False
        Me.grdHoteClef.AfficheRecherche = True
        Me.grdHoteClef.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdHoteClef.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdHoteClef.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdHoteClef.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdHoteClef.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdHoteClef.ColonneSelect = Nothing
        Me.grdHoteClef.ColToSearch = Nothing
        Me.grdHoteClef.ColumnsSortedByValue = CType(resources.GetObject("grdHoteClef.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdHoteClef.CreationFilter = Nothing
        Me.grdHoteClef.DataErrorCellAppearance = Appearance19
        Me.grdHoteClef.DataSource = Nothing
        Me.grdHoteClef.DefaultRowHeight = -1
        Me.grdHoteClef.ExpandDetail = True
        Me.grdHoteClef.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdHoteClef.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdHoteClef.LigneActive = 0
        Me.grdHoteClef.Location = New System.Drawing.Point(307, 153)
        Me.grdHoteClef.MarqueeText = ""
        Me.grdHoteClef.ModeEdit = VELRELIA.ControlsLook.ModeEdit.SansEdit
        Me.grdHoteClef.ModeExpand = VELRELIA.ControlsLook.ModeExpand.SansDetail
        Me.grdHoteClef.Name = "grdHoteClef"
        Me.grdHoteClef.NbSelect = 0
        Me.grdHoteClef.RowSelectors = Infragistics.Win.DefaultableBoolean.Default
        Me.grdHoteClef.RowSelectorWidth = 0
        Me.grdHoteClef.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdHoteClef.RowSpacingBefore = -1
        Me.grdHoteClef.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdHoteClef.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdHoteClef.Size = New System.Drawing.Size(253, 360)
        Me.grdHoteClef.SupportThemes = Infragistics.Win.DefaultableBoolean.True
        Me.grdHoteClef.TabIndex = 53
        Me.grdHoteClef.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdHoteClef.ToolTipText = ""
        Me.grdHoteClef.UnSelectRow = True
        Me.grdHoteClef.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'grdHoteHote
        '
        Me.grdHoteHote.ActiveCell = Nothing
        Me.grdHoteHote.ActiveRow = Nothing
        Me.grdHoteHote.AfficheAjoutPanier = False
        Me.grdHoteHote.AfficheAucuneDonnee = False
        Me.grdHoteHote.AfficheExpand = False
        Me.grdHoteHote.AfficheExportExcel = False
        Me.grdHoteHote.AfficheExportMail = False
        Me.grdHoteHote.AfficheImprimer = False
        Me.grdHoteHote.AfficheLigneActive = False
        Me.grdHoteHote.AfficheNbLigne = True
        Me.grdHoteHote.AfficheNbSelect = False
        Me.grdHoteHote.AfficheRecherche = True
        Me.grdHoteHote.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdHoteHote.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdHoteHote.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdHoteHote.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdHoteHote.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdHoteHote.ColonneSelect = Nothing
        Me.grdHoteHote.ColToSearch = Nothing
        Me.grdHoteHote.ColumnsSortedByValue = CType(resources.GetObject("grdHoteHote.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdHoteHote.CreationFilter = Nothing
        Me.grdHoteHote.DataErrorCellAppearance = Appearance20
        Me.grdHoteHote.DataSource = Nothing
        Me.grdHoteHote.DefaultRowHeight = -1
        Me.grdHoteHote.ExpandDetail = True
        Me.grdHoteHote.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdHoteHote.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdHoteHote.LigneActive = 0
        Me.grdHoteHote.Location = New System.Drawing.Point(16, 153)
        Me.grdHoteHote.MarqueeText = ""
        Me.grdHoteHote.ModeEdit = VELRELIA.ControlsLook.ModeEdit.SansEdit
        Me.grdHoteHote.ModeExpand = VELRELIA.ControlsLook.ModeExpand.SansDetail
        Me.grdHoteHote.Name = "grdHoteHote"
        Me.grdHoteHote.NbSelect = 0
        Me.grdHoteHote.RowSelectors = Infragistics.Win.DefaultableBoolean.Default
        Me.grdHoteHote.RowSelectorWidth = 0
        Me.grdHoteHote.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdHoteHote.RowSpacingBefore = -1
        Me.grdHoteHote.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdHoteHote.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdHoteHote.Size = New System.Drawing.Size(253, 360)
        Me.grdHoteHote.SupportThemes = Infragistics.Win.DefaultableBoolean.True
        Me.grdHoteHote.TabIndex = 53
        Me.grdHoteHote.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdHoteHote.ToolTipText = ""
        Me.grdHoteHote.UnSelectRow = True
        Me.grdHoteHote.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'UltraPictureBox1
        '
        Me.UltraPictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox1.Image = CType(resources.GetObject("UltraPictureBox1.Image"), Object)
        Me.UltraPictureBox1.Location = New System.Drawing.Point(690, 61)
        Me.UltraPictureBox1.Name = "UltraPictureBox1"
        Me.UltraPictureBox1.Size = New System.Drawing.Size(48, 48)
        Me.UltraPictureBox1.TabIndex = 52
        '
        'cmdAttribuerClef
        '
        Appearance21.Image = CType(resources.GetObject("Appearance8.Image"), Object)
        Me.cmdAttribuerClef.Appearance = Appearance21
        Me.cmdAttribuerClef.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAttribuerClef.Location = New System.Drawing.Point(863, 153)
        Me.cmdAttribuerClef.Name = "cmdAttribuerClef"
        Me.cmdAttribuerClef.Size = New System.Drawing.Size(120, 35)
        Me.cmdAttribuerClef.TabIndex = 51
        Me.cmdAttribuerClef.Text = "Prêter des Clés"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(10, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(336, 24)
        Me.Label1.TabIndex = 49
        Me.Label1.Text = "Détenteurs de Clés"
        '
        'cmdDetailPret
        '
        Appearance24.Image = CType(resources.GetObject("Appearance9.Image"), Object)
        Me.cmdDetailPret.Appearance = Appearance24
        Me.cmdDetailPret.Enabled = False
        Me.cmdDetailPret.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDetailPret.Location = New System.Drawing.Point(863, 200)
        Me.cmdDetailPret.Name = "cmdDetailPret"
        Me.cmdDetailPret.Size = New System.Drawing.Size(120, 35)
        Me.cmdDetailPret.TabIndex = 51
        Me.cmdDetailPret.Text = "Détail des prêts"
        Me.cmdDetailPret.Visible = False
        '
        'UltraPictureBox2
        '
        Me.UltraPictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox2.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox2.Image = CType(resources.GetObject("UltraPictureBox2.Image"), Object)
        Me.UltraPictureBox2.Location = New System.Drawing.Point(110, 61)
        Me.UltraPictureBox2.Name = "UltraPictureBox2"
        Me.UltraPictureBox2.Size = New System.Drawing.Size(48, 48)
        Me.UltraPictureBox2.TabIndex = 52
        '
        'UltraPictureBox3
        '
        Me.UltraPictureBox3.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox3.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox3.Image = CType(resources.GetObject("UltraPictureBox3.Image"), Object)
        Me.UltraPictureBox3.Location = New System.Drawing.Point(400, 61)
        Me.UltraPictureBox3.Name = "UltraPictureBox3"
        Me.UltraPictureBox3.ScaleImage = Infragistics.Win.ScaleImage.Never
        Me.UltraPictureBox3.Size = New System.Drawing.Size(48, 48)
        Me.UltraPictureBox3.TabIndex = 52
        '
        'tabPageClef
        '
        Me.tabPageClef.Controls.Add(Me.UltraPictureBox14)
        Me.tabPageClef.Controls.Add(Me.UltraPictureBox13)
        Me.tabPageClef.Controls.Add(Me.Label19)
        Me.tabPageClef.Controls.Add(Me.cboCategorie)
        Me.tabPageClef.Controls.Add(Me.cmdAttribuerPorte)
        Me.tabPageClef.Controls.Add(Me.cmdAttribuerHote)
        Me.tabPageClef.Controls.Add(Me.UltraPictureBox4)
        Me.tabPageClef.Controls.Add(Me.UltraPictureBox5)
        Me.tabPageClef.Controls.Add(Me.UltraPictureBox6)
        Me.tabPageClef.Controls.Add(Me.lblClefClef)
        Me.tabPageClef.Controls.Add(Me.lblClefHote)
        Me.tabPageClef.Controls.Add(Me.Label8)
        Me.tabPageClef.Controls.Add(Me.Label9)
        Me.tabPageClef.Controls.Add(Me.grdClefPorte)
        Me.tabPageClef.Controls.Add(Me.grdClefHote)
        Me.tabPageClef.Controls.Add(Me.grdClefClef)
        Me.tabPageClef.Controls.Add(Me.Label2)
        Me.tabPageClef.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageClef.Name = "tabPageClef"
        Me.tabPageClef.Size = New System.Drawing.Size(1002, 526)
        '
        'UltraPictureBox14
        '
        Me.UltraPictureBox14.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox14.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox14.Image = CType(resources.GetObject("UltraPictureBox14.Image"), Object)
        Me.UltraPictureBox14.Location = New System.Drawing.Point(560, 167)
        Me.UltraPictureBox14.Name = "UltraPictureBox14"
        Me.UltraPictureBox14.ScaleImage = Infragistics.Win.ScaleImage.Always
        Me.UltraPictureBox14.Size = New System.Drawing.Size(32, 38)
        Me.UltraPictureBox14.TabIndex = 74
        '
        'UltraPictureBox13
        '
        Me.UltraPictureBox13.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox13.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox13.Image = CType(resources.GetObject("UltraPictureBox13.Image"), Object)
        Me.UltraPictureBox13.Location = New System.Drawing.Point(272, 167)
        Me.UltraPictureBox13.Name = "UltraPictureBox13"
        Me.UltraPictureBox13.ScaleImage = Infragistics.Win.ScaleImage.Always
        Me.UltraPictureBox13.Size = New System.Drawing.Size(32, 38)
        Me.UltraPictureBox13.TabIndex = 73
        '
        'Label19
        '
        Me.Label19.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(18, 111)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(251, 18)
        Me.Label19.TabIndex = 72
        Me.Label19.Text = "Catégorie"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboCategorie
        '
        Appearance3.BackColor = System.Drawing.SystemColors.Window
        Appearance3.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance3.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance3.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboCategorie.Appearance = Appearance3
        Me.cboCategorie.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboCategorie.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboCategorie.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Default
        Me.cboCategorie.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboCategorie.Location = New System.Drawing.Point(16, 130)
        Me.cboCategorie.Name = "cboCategorie"
        Me.cboCategorie.Size = New System.Drawing.Size(253, 23)
        Me.cboCategorie.TabIndex = 71
        '
        'cmdAttribuerPorte
        '
        Appearance36.Image = CType(resources.GetObject("Appearance11.Image"), Object)
        Me.cmdAttribuerPorte.Appearance = Appearance36
        Me.cmdAttribuerPorte.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAttribuerPorte.Location = New System.Drawing.Point(863, 153)
        Me.cmdAttribuerPorte.Name = "cmdAttribuerPorte"
        Me.cmdAttribuerPorte.Size = New System.Drawing.Size(120, 35)
        Me.cmdAttribuerPorte.TabIndex = 70
        Me.cmdAttribuerPorte.Text = "Associer portes"
        '
        'cmdAttribuerHote
        '
        Appearance37.Image = CType(resources.GetObject("Appearance12.Image"), Object)
        Me.cmdAttribuerHote.Appearance = Appearance37
        Me.cmdAttribuerHote.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAttribuerHote.Location = New System.Drawing.Point(863, 199)
        Me.cmdAttribuerHote.Name = "cmdAttribuerHote"
        Me.cmdAttribuerHote.Size = New System.Drawing.Size(120, 35)
        Me.cmdAttribuerHote.TabIndex = 69
        Me.cmdAttribuerHote.Text = "Prêter des Clés"
        '
        'UltraPictureBox4
        '
        Me.UltraPictureBox4.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox4.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox4.Image = CType(resources.GetObject("UltraPictureBox4.Image"), Object)
        Me.UltraPictureBox4.Location = New System.Drawing.Point(400, 61)
        Me.UltraPictureBox4.Name = "UltraPictureBox4"
        Me.UltraPictureBox4.Size = New System.Drawing.Size(48, 48)
        Me.UltraPictureBox4.TabIndex = 68
        '
        'UltraPictureBox5
        '
        Me.UltraPictureBox5.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox5.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox5.Image = CType(resources.GetObject("UltraPictureBox5.Image"), Object)
        Me.UltraPictureBox5.Location = New System.Drawing.Point(690, 61)
        Me.UltraPictureBox5.Name = "UltraPictureBox5"
        Me.UltraPictureBox5.Size = New System.Drawing.Size(48, 48)
        Me.UltraPictureBox5.TabIndex = 67
        '
        'UltraPictureBox6
        '
        Me.UltraPictureBox6.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox6.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox6.Image = CType(resources.GetObject("UltraPictureBox6.Image"), Object)
        Me.UltraPictureBox6.Location = New System.Drawing.Point(110, 61)
        Me.UltraPictureBox6.Name = "UltraPictureBox6"
        Me.UltraPictureBox6.ScaleImage = Infragistics.Win.ScaleImage.Never
        Me.UltraPictureBox6.Size = New System.Drawing.Size(48, 48)
        Me.UltraPictureBox6.TabIndex = 66
        '
        'lblClefClef
        '
        Me.lblClefClef.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblClefClef.Location = New System.Drawing.Point(304, 129)
        Me.lblClefClef.Name = "lblClefClef"
        Me.lblClefClef.Size = New System.Drawing.Size(251, 18)
        Me.lblClefClef.TabIndex = 65
        Me.lblClefClef.Text = "..."
        Me.lblClefClef.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblClefHote
        '
        Me.lblClefHote.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblClefHote.Location = New System.Drawing.Point(594, 129)
        Me.lblClefHote.Name = "lblClefHote"
        Me.lblClefHote.Size = New System.Drawing.Size(251, 18)
        Me.lblClefHote.TabIndex = 64
        Me.lblClefHote.Text = "..."
        Me.lblClefHote.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(304, 111)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(251, 18)
        Me.Label8.TabIndex = 63
        Me.Label8.Text = "Portes accessibles avec la clé"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(594, 111)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(251, 18)
        Me.Label9.TabIndex = 62
        Me.Label9.Text = "Personnes possédant la clé"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grdClefPorte
        '
        Me.grdClefPorte.ActiveCell = Nothing
        Me.grdClefPorte.ActiveRow = Nothing
        Me.grdClefPorte.AfficheAjoutPanier = False
        Me.grdClefPorte.AfficheAucuneDonnee = False
        Me.grdClefPorte.AfficheExpand = False
        Me.grdClefPorte.AfficheExportExcel = False
        Me.grdClefPorte.AfficheExportMail = False
        Me.grdClefPorte.AfficheImprimer = False
        Me.grdClefPorte.AfficheLigneActive = False
        Me.grdClefPorte.AfficheNbLigne = True
        Me.grdClefPorte.AfficheNbSelect = False
        Me.grdClefPorte.AfficheRecherche = True
        Me.grdClefPorte.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdClefPorte.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdClefPorte.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdClefPorte.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdClefPorte.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdClefPorte.ColonneSelect = Nothing
        Me.grdClefPorte.ColToSearch = Nothing
        Me.grdClefPorte.ColumnsSortedByValue = CType(resources.GetObject("grdClefPorte.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdClefPorte.CreationFilter = Nothing
        Me.grdClefPorte.DataErrorCellAppearance = Appearance4
        Me.grdClefPorte.DataSource = Nothing
        Me.grdClefPorte.DefaultRowHeight = -1
        Me.grdClefPorte.ExpandDetail = True
        Me.grdClefPorte.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdClefPorte.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdClefPorte.LigneActive = 0
        Me.grdClefPorte.Location = New System.Drawing.Point(307, 153)
        Me.grdClefPorte.MarqueeText = ""
        Me.grdClefPorte.ModeEdit = VELRELIA.ControlsLook.ModeEdit.SansEdit
        Me.grdClefPorte.ModeExpand = VELRELIA.ControlsLook.ModeExpand.SansDetail
        Me.grdClefPorte.Name = "grdClefPorte"
        Me.grdClefPorte.NbSelect = 0
        Me.grdClefPorte.RowSelectors = Infragistics.Win.DefaultableBoolean.Default
        Me.grdClefPorte.RowSelectorWidth = 0
        Me.grdClefPorte.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdClefPorte.RowSpacingBefore = -1
        Me.grdClefPorte.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdClefPorte.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdClefPorte.Size = New System.Drawing.Size(253, 360)
        Me.grdClefPorte.SupportThemes = Infragistics.Win.DefaultableBoolean.True
        Me.grdClefPorte.TabIndex = 61
        Me.grdClefPorte.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdClefPorte.ToolTipText = ""
        Me.grdClefPorte.UnSelectRow = True
        Me.grdClefPorte.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'grdClefHote
        '
        Me.grdClefHote.ActiveCell = Nothing
        Me.grdClefHote.ActiveRow = Nothing
        Me.grdClefHote.AfficheAjoutPanier = False
        Me.grdClefHote.AfficheAucuneDonnee = False
        Me.grdClefHote.AfficheExpand = False
        Me.grdClefHote.AfficheExportExcel = False
        Me.grdClefHote.AfficheExportMail = False
        Me.grdClefHote.AfficheImprimer = False
        Me.grdClefHote.AfficheLigneActive = False
        Me.grdClefHote.AfficheNbLigne = True
        Me.grdClefHote.AfficheNbSelect = False
        Me.grdClefHote.AfficheRecherche = True
        Me.grdClefHote.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdClefHote.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdClefHote.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdClefHote.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdClefHote.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdClefHote.ColonneSelect = Nothing
        Me.grdClefHote.ColToSearch = Nothing
        Me.grdClefHote.ColumnsSortedByValue = CType(resources.GetObject("grdClefHote.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdClefHote.CreationFilter = Nothing
        Me.grdClefHote.DataErrorCellAppearance = Appearance26
        Me.grdClefHote.DataSource = Nothing
        Me.grdClefHote.DefaultRowHeight = -1
        Me.grdClefHote.ExpandDetail = True
        Me.grdClefHote.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdClefHote.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdClefHote.LigneActive = 0
        Me.grdClefHote.Location = New System.Drawing.Point(592, 153)
        Me.grdClefHote.MarqueeText = ""
        Me.grdClefHote.ModeEdit = VELRELIA.ControlsLook.ModeEdit.SansEdit
        Me.grdClefHote.ModeExpand = VELRELIA.ControlsLook.ModeExpand.SansDetail
        Me.grdClefHote.Name = "grdClefHote"
        Me.grdClefHote.NbSelect = 0
        Me.grdClefHote.RowSelectors = Infragistics.Win.DefaultableBoolean.Default
        Me.grdClefHote.RowSelectorWidth = 0
        Me.grdClefHote.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdClefHote.RowSpacingBefore = -1
        Me.grdClefHote.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdClefHote.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdClefHote.Size = New System.Drawing.Size(253, 360)
        Me.grdClefHote.SupportThemes = Infragistics.Win.DefaultableBoolean.True
        Me.grdClefHote.TabIndex = 60
        Me.grdClefHote.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdClefHote.ToolTipText = ""
        Me.grdClefHote.UnSelectRow = True
        Me.grdClefHote.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'grdClefClef
        '
        Me.grdClefClef.ActiveCell = Nothing
        Me.grdClefClef.ActiveRow = Nothing
        Me.grdClefClef.AfficheAjoutPanier = False
        Me.grdClefClef.AfficheAucuneDonnee = False
        Me.grdClefClef.AfficheExpand = False
        Me.grdClefClef.AfficheExportExcel = False
        Me.grdClefClef.AfficheExportMail = False
        Me.grdClefClef.AfficheImprimer = False
        Me.grdClefClef.AfficheLigneActive = False
        Me.grdClefClef.AfficheNbLigne = True
        Me.grdClefClef.AfficheNbSelect = False
        Me.grdClefClef.AfficheRecherche = True
        Me.grdClefClef.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdClefClef.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdClefClef.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdClefClef.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdClefClef.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdClefClef.ColonneSelect = Nothing
        Me.grdClefClef.ColToSearch = Nothing
        Me.grdClefClef.ColumnsSortedByValue = CType(resources.GetObject("grdClefClef.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdClefClef.CreationFilter = Nothing
        Me.grdClefClef.DataErrorCellAppearance = Appearance27
        Me.grdClefClef.DataSource = Nothing
        Me.grdClefClef.DefaultRowHeight = -1
        Me.grdClefClef.ExpandDetail = True
        Me.grdClefClef.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdClefClef.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdClefClef.LigneActive = 0
        Me.grdClefClef.Location = New System.Drawing.Point(16, 153)
        Me.grdClefClef.MarqueeText = ""
        Me.grdClefClef.ModeEdit = VELRELIA.ControlsLook.ModeEdit.SansEdit
        Me.grdClefClef.ModeExpand = VELRELIA.ControlsLook.ModeExpand.SansDetail
        Me.grdClefClef.Name = "grdClefClef"
        Me.grdClefClef.NbSelect = 0
        Me.grdClefClef.RowSelectors = Infragistics.Win.DefaultableBoolean.Default
        Me.grdClefClef.RowSelectorWidth = 0
        Me.grdClefClef.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdClefClef.RowSpacingBefore = -1
        Me.grdClefClef.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdClefClef.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdClefClef.Size = New System.Drawing.Size(253, 360)
        Me.grdClefClef.SupportThemes = Infragistics.Win.DefaultableBoolean.True
        Me.grdClefClef.TabIndex = 59
        Me.grdClefClef.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdClefClef.ToolTipText = ""
        Me.grdClefClef.UnSelectRow = True
        Me.grdClefClef.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.Label2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label2.Location = New System.Drawing.Point(10, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(148, 24)
        Me.Label2.TabIndex = 50
        Me.Label2.Text = "Clés"
        '
        'tabPagePorte
        '
        Me.tabPagePorte.Controls.Add(Me.UltraPictureBox16)
        Me.tabPagePorte.Controls.Add(Me.UltraPictureBox15)
        Me.tabPagePorte.Controls.Add(Me.Label20)
        Me.tabPagePorte.Controls.Add(Me.cboBatiment)
        Me.tabPagePorte.Controls.Add(Me.cboEtabPorte)
        Me.tabPagePorte.Controls.Add(Me.UltraPictureBox7)
        Me.tabPagePorte.Controls.Add(Me.UltraPictureBox8)
        Me.tabPagePorte.Controls.Add(Me.UltraPictureBox9)
        Me.tabPagePorte.Controls.Add(Me.lblPorteHote)
        Me.tabPagePorte.Controls.Add(Me.lblPortePorte)
        Me.tabPagePorte.Controls.Add(Me.Label10)
        Me.tabPagePorte.Controls.Add(Me.Label11)
        Me.tabPagePorte.Controls.Add(Me.grdPorteHote)
        Me.tabPagePorte.Controls.Add(Me.grdPorteClef)
        Me.tabPagePorte.Controls.Add(Me.grdPortePorte)
        Me.tabPagePorte.Controls.Add(Me.Label3)
        Me.tabPagePorte.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPagePorte.Name = "tabPagePorte"
        Me.tabPagePorte.Size = New System.Drawing.Size(1002, 526)
        '
        'UltraPictureBox16
        '
        Me.UltraPictureBox16.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox16.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox16.Image = CType(resources.GetObject("UltraPictureBox16.Image"), Object)
        Me.UltraPictureBox16.Location = New System.Drawing.Point(560, 167)
        Me.UltraPictureBox16.Name = "UltraPictureBox16"
        Me.UltraPictureBox16.ScaleImage = Infragistics.Win.ScaleImage.Always
        Me.UltraPictureBox16.Size = New System.Drawing.Size(32, 38)
        Me.UltraPictureBox16.TabIndex = 75
        '
        'UltraPictureBox15
        '
        Me.UltraPictureBox15.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox15.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox15.Image = CType(resources.GetObject("UltraPictureBox15.Image"), Object)
        Me.UltraPictureBox15.Location = New System.Drawing.Point(272, 167)
        Me.UltraPictureBox15.Name = "UltraPictureBox15"
        Me.UltraPictureBox15.ScaleImage = Infragistics.Win.ScaleImage.Always
        Me.UltraPictureBox15.Size = New System.Drawing.Size(32, 38)
        Me.UltraPictureBox15.TabIndex = 74
        '
        'Label20
        '
        Me.Label20.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(18, 111)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(251, 18)
        Me.Label20.TabIndex = 73
        Me.Label20.Text = "Bâtiment"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboBatiment
        '
        Appearance15.BackColor = System.Drawing.SystemColors.Window
        Appearance15.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance15.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance15.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboBatiment.Appearance = Appearance15
        Me.cboBatiment.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboBatiment.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboBatiment.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Default
        Me.cboBatiment.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboBatiment.Location = New System.Drawing.Point(16, 130)
        Me.cboBatiment.Name = "cboBatiment"
        Me.cboBatiment.Size = New System.Drawing.Size(253, 23)
        Me.cboBatiment.TabIndex = 72
        '
        'cboEtabPorte
        '
        Me.cboEtabPorte.ActiveRow = Nothing
        Me.cboEtabPorte.BackColor = System.Drawing.Color.Transparent
        Me.cboEtabPorte.ConfigCommune = False
        Me.cboEtabPorte.ForeColor = System.Drawing.Color.Navy
        Me.cboEtabPorte.Location = New System.Drawing.Point(85, 10)
        Me.cboEtabPorte.Name = "cboEtabPorte"
        Me.cboEtabPorte.SelectedRow = Nothing
        Me.cboEtabPorte.Size = New System.Drawing.Size(219, 23)
        Me.cboEtabPorte.TabIndex = 71
        Me.cboEtabPorte.ToujoursVisible = False
        Me.cboEtabPorte.Value = Nothing
        '
        'UltraPictureBox7
        '
        Me.UltraPictureBox7.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox7.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox7.Image = CType(resources.GetObject("UltraPictureBox7.Image"), Object)
        Me.UltraPictureBox7.Location = New System.Drawing.Point(110, 61)
        Me.UltraPictureBox7.Name = "UltraPictureBox7"
        Me.UltraPictureBox7.Size = New System.Drawing.Size(48, 48)
        Me.UltraPictureBox7.TabIndex = 70
        '
        'UltraPictureBox8
        '
        Me.UltraPictureBox8.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox8.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox8.Image = CType(resources.GetObject("UltraPictureBox8.Image"), Object)
        Me.UltraPictureBox8.Location = New System.Drawing.Point(690, 61)
        Me.UltraPictureBox8.Name = "UltraPictureBox8"
        Me.UltraPictureBox8.Size = New System.Drawing.Size(48, 48)
        Me.UltraPictureBox8.TabIndex = 69
        '
        'UltraPictureBox9
        '
        Me.UltraPictureBox9.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox9.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox9.Image = CType(resources.GetObject("UltraPictureBox9.Image"), Object)
        Me.UltraPictureBox9.Location = New System.Drawing.Point(400, 61)
        Me.UltraPictureBox9.Name = "UltraPictureBox9"
        Me.UltraPictureBox9.ScaleImage = Infragistics.Win.ScaleImage.Never
        Me.UltraPictureBox9.Size = New System.Drawing.Size(48, 48)
        Me.UltraPictureBox9.TabIndex = 68
        '
        'lblPorteHote
        '
        Me.lblPorteHote.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPorteHote.Location = New System.Drawing.Point(594, 130)
        Me.lblPorteHote.Name = "lblPorteHote"
        Me.lblPorteHote.Size = New System.Drawing.Size(251, 16)
        Me.lblPorteHote.TabIndex = 67
        Me.lblPorteHote.Text = "..."
        Me.lblPorteHote.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPortePorte
        '
        Me.lblPortePorte.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPortePorte.Location = New System.Drawing.Point(304, 130)
        Me.lblPortePorte.Name = "lblPortePorte"
        Me.lblPortePorte.Size = New System.Drawing.Size(251, 16)
        Me.lblPortePorte.TabIndex = 67
        Me.lblPortePorte.Text = "..."
        Me.lblPortePorte.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(594, 111)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(251, 18)
        Me.Label10.TabIndex = 66
        Me.Label10.Text = "Personnes possédant la clé"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(304, 111)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(251, 18)
        Me.Label11.TabIndex = 65
        Me.Label11.Text = "Clés ouvrant la porte"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grdPorteHote
        '
        Me.grdPorteHote.ActiveCell = Nothing
        Me.grdPorteHote.ActiveRow = Nothing
        Me.grdPorteHote.AfficheAjoutPanier = False
        Me.grdPorteHote.AfficheAucuneDonnee = False
        Me.grdPorteHote.AfficheExpand = False
        Me.grdPorteHote.AfficheExportExcel = False
        Me.grdPorteHote.AfficheExportMail = False
        Me.grdPorteHote.AfficheImprimer = False
        Me.grdPorteHote.AfficheLigneActive = False
        Me.grdPorteHote.AfficheNbLigne = True
        Me.grdPorteHote.AfficheNbSelect = False
        Me.grdPorteHote.AfficheRecherche = True
        Me.grdPorteHote.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdPorteHote.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdPorteHote.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdPorteHote.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdPorteHote.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdPorteHote.ColonneSelect = Nothing
        Me.grdPorteHote.ColToSearch = Nothing
        Me.grdPorteHote.ColumnsSortedByValue = CType(resources.GetObject("grdPorteHote.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdPorteHote.CreationFilter = Nothing
        Me.grdPorteHote.DataErrorCellAppearance = Appearance13
        Me.grdPorteHote.DataSource = Nothing
        Me.grdPorteHote.DefaultRowHeight = -1
        Me.grdPorteHote.ExpandDetail = True
        Me.grdPorteHote.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdPorteHote.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdPorteHote.LigneActive = 0
        Me.grdPorteHote.Location = New System.Drawing.Point(592, 153)
        Me.grdPorteHote.MarqueeText = ""
        Me.grdPorteHote.ModeEdit = VELRELIA.ControlsLook.ModeEdit.SansEdit
        Me.grdPorteHote.ModeExpand = VELRELIA.ControlsLook.ModeExpand.SansDetail
        Me.grdPorteHote.Name = "grdPorteHote"
        Me.grdPorteHote.NbSelect = 0
        Me.grdPorteHote.RowSelectors = Infragistics.Win.DefaultableBoolean.Default
        Me.grdPorteHote.RowSelectorWidth = 0
        Me.grdPorteHote.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdPorteHote.RowSpacingBefore = -1
        Me.grdPorteHote.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdPorteHote.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdPorteHote.Size = New System.Drawing.Size(253, 360)
        Me.grdPorteHote.SupportThemes = Infragistics.Win.DefaultableBoolean.True
        Me.grdPorteHote.TabIndex = 64
        Me.grdPorteHote.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdPorteHote.ToolTipText = ""
        Me.grdPorteHote.UnSelectRow = True
        Me.grdPorteHote.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'grdPorteClef
        '
        Me.grdPorteClef.ActiveCell = Nothing
        Me.grdPorteClef.ActiveRow = Nothing
        Me.grdPorteClef.AfficheAjoutPanier = False
        Me.grdPorteClef.AfficheAucuneDonnee = False
        Me.grdPorteClef.AfficheExpand = False
        Me.grdPorteClef.AfficheExportExcel = False
        Me.grdPorteClef.AfficheExportMail = False
        Me.grdPorteClef.AfficheImprimer = False
        Me.grdPorteClef.AfficheLigneActive = False
        Me.grdPorteClef.AfficheNbLigne = True
        Me.grdPorteClef.AfficheNbSelect = False
        Me.grdPorteClef.AfficheRecherche = True
        Me.grdPorteClef.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdPorteClef.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdPorteClef.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdPorteClef.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdPorteClef.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdPorteClef.ColonneSelect = Nothing
        Me.grdPorteClef.ColToSearch = Nothing
        Me.grdPorteClef.ColumnsSortedByValue = CType(resources.GetObject("grdPorteClef.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdPorteClef.CreationFilter = Nothing
        Me.grdPorteClef.DataErrorCellAppearance = Appearance14
        Me.grdPorteClef.DataSource = Nothing
        Me.grdPorteClef.DefaultRowHeight = -1
        Me.grdPorteClef.ExpandDetail = True
        Me.grdPorteClef.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdPorteClef.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdPorteClef.LigneActive = 0
        Me.grdPorteClef.Location = New System.Drawing.Point(307, 153)
        Me.grdPorteClef.MarqueeText = ""
        Me.grdPorteClef.ModeEdit = VELRELIA.ControlsLook.ModeEdit.SansEdit
        Me.grdPorteClef.ModeExpand = VELRELIA.ControlsLook.ModeExpand.SansDetail
        Me.grdPorteClef.Name = "grdPorteClef"
        Me.grdPorteClef.NbSelect = 0
        Me.grdPorteClef.RowSelectors = Infragistics.Win.DefaultableBoolean.Default
        Me.grdPorteClef.RowSelectorWidth = 0
        Me.grdPorteClef.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdPorteClef.RowSpacingBefore = -1
        Me.grdPorteClef.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdPorteClef.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdPorteClef.Size = New System.Drawing.Size(253, 360)
        Me.grdPorteClef.SupportThemes = Infragistics.Win.DefaultableBoolean.True
        Me.grdPorteClef.TabIndex = 63
        Me.grdPorteClef.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdPorteClef.ToolTipText = ""
        Me.grdPorteClef.UnSelectRow = True
        Me.grdPorteClef.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'grdPortePorte
        '
        Me.grdPortePorte.ActiveCell = Nothing
        Me.grdPortePorte.ActiveRow = Nothing
        Me.grdPortePorte.AfficheAjoutPanier = False
        Me.grdPortePorte.AfficheAucuneDonnee = False
        Me.grdPortePorte.AfficheExpand = False
        Me.grdPortePorte.AfficheExportExcel = False
        Me.grdPortePorte.AfficheExportMail = False
        Me.grdPortePorte.AfficheImprimer = False
        Me.grdPortePorte.AfficheLigneActive = False
        Me.grdPortePorte.AfficheNbLigne = True
        Me.grdPortePorte.AfficheNbSelect = False
        Me.grdPortePorte.AfficheRecherche = True
        Me.grdPortePorte.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Default
        Me.grdPortePorte.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.Default
        Me.grdPortePorte.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdPortePorte.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdPortePorte.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
        Me.grdPortePorte.ColonneSelect = Nothing
        Me.grdPortePorte.ColToSearch = Nothing
        Me.grdPortePorte.ColumnsSortedByValue = CType(resources.GetObject("grdPortePorte.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdPortePorte.CreationFilter = Nothing
        Me.grdPortePorte.DataErrorCellAppearance = Appearance28
        Me.grdPortePorte.DataSource = Nothing
        Me.grdPortePorte.DefaultRowHeight = -1
        Me.grdPortePorte.ExpandDetail = True
        Me.grdPortePorte.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdPortePorte.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdPortePorte.LigneActive = 0
        Me.grdPortePorte.Location = New System.Drawing.Point(16, 153)
        Me.grdPortePorte.MarqueeText = ""
        Me.grdPortePorte.ModeEdit = VELRELIA.ControlsLook.ModeEdit.SansEdit
        Me.grdPortePorte.ModeExpand = VELRELIA.ControlsLook.ModeExpand.SansDetail
        Me.grdPortePorte.Name = "grdPortePorte"
        Me.grdPortePorte.NbSelect = 0
        Me.grdPortePorte.RowSelectors = Infragistics.Win.DefaultableBoolean.Default
        Me.grdPortePorte.RowSelectorWidth = 0
        Me.grdPortePorte.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdPortePorte.RowSpacingBefore = -1
        Me.grdPortePorte.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdPortePorte.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.grdPortePorte.Size = New System.Drawing.Size(253, 360)
        Me.grdPortePorte.SupportThemes = Infragistics.Win.DefaultableBoolean.True
        Me.grdPortePorte.TabIndex = 62
        Me.grdPortePorte.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdPortePorte.ToolTipText = ""
        Me.grdPortePorte.UnSelectRow = True
        Me.grdPortePorte.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.Label3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label3.Location = New System.Drawing.Point(10, 10)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(129, 24)
        Me.Label3.TabIndex = 50
        Me.Label3.Text = "Portes"
        '
        'tabPageEdition
        '
        Me.tabPageEdition.Controls.Add(Me.imgAlerteRestitutionsAttendues)
        Me.tabPageEdition.Controls.Add(Me.lblAlerteRestitutionsAttendues)
        Me.tabPageEdition.Controls.Add(Me.tabEdition)
        Me.tabPageEdition.Controls.Add(Me.Label5)
        Me.tabPageEdition.Location = New System.Drawing.Point(2, 34)
        Me.tabPageEdition.Name = "tabPageEdition"
        Me.tabPageEdition.Size = New System.Drawing.Size(1002, 526)
        '
        'imgAlerteRestitutionsAttendues
        '
        Me.imgAlerteRestitutionsAttendues.BackColor = System.Drawing.Color.Transparent
        Me.imgAlerteRestitutionsAttendues.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgAlerteRestitutionsAttendues.Image = CType(resources.GetObject("imgAlerteRestitutionsAttendues.Image"), Object)
        Me.imgAlerteRestitutionsAttendues.Location = New System.Drawing.Point(538, 16)
        Me.imgAlerteRestitutionsAttendues.Name = "imgAlerteRestitutionsAttendues"
        Me.imgAlerteRestitutionsAttendues.Size = New System.Drawing.Size(32, 32)
        Me.imgAlerteRestitutionsAttendues.TabIndex = 98
        Me.imgAlerteRestitutionsAttendues.Visible = False
        '
        'lblAlerteRestitutionsAttendues
        '
        Me.lblAlerteRestitutionsAttendues.BackColor = System.Drawing.Color.Transparent
        Me.lblAlerteRestitutionsAttendues.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAlerteRestitutionsAttendues.ForeColor = System.Drawing.Color.Red
        Me.lblAlerteRestitutionsAttendues.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblAlerteRestitutionsAttendues.Location = New System.Drawing.Point(576, 24)
        Me.lblAlerteRestitutionsAttendues.Name = "lblAlerteRestitutionsAttendues"
        Me.lblAlerteRestitutionsAttendues.Size = New System.Drawing.Size(357, 24)
        Me.lblAlerteRestitutionsAttendues.TabIndex = 97
        Me.lblAlerteRestitutionsAttendues.Text = "Des Clés sont en attente de restitution !"
        Me.lblAlerteRestitutionsAttendues.Visible = False
        '
        'tabEdition
        '
        Me.tabEdition.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance62.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance62.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        Me.tabEdition.ClientAreaAppearance = Appearance62
        Me.tabEdition.Controls.Add(Me.UltraTabSharedControlsPage2)
        Me.tabEdition.Controls.Add(Me.tabPageEditionClef)
        Me.tabEdition.Controls.Add(Me.tabPageEditionPorte)
        Me.tabEdition.Controls.Add(Me.tabPageEditionHote)
        Me.tabEdition.Controls.Add(Me.tabPageEditionPret)
        Me.tabEdition.ImageTransparentColor = System.Drawing.Color.Empty
        Me.tabEdition.Location = New System.Drawing.Point(6, 69)
        Me.tabEdition.MinTabWidth = 120
        Me.tabEdition.Name = "tabEdition"
        Me.tabEdition.SharedControlsPage = Me.UltraTabSharedControlsPage2
        Me.tabEdition.Size = New System.Drawing.Size(979, 451)
        Me.tabEdition.TabIndex = 96
        UltraTab11.Key = "Hote"
        UltraTab11.TabPage = Me.tabPageEditionHote
        UltraTab11.Text = "Hôtes"
        UltraTab15.Key = "Cle"
        UltraTab15.TabPage = Me.tabPageEditionClef
        UltraTab15.Text = "Clés"
        UltraTab16.Key = "Porte"
        UltraTab16.TabPage = Me.tabPageEditionPorte
        UltraTab16.Text = "Portes"
        UltraTab17.Key = "Pret"
        UltraTab17.TabPage = Me.tabPageEditionPret
        UltraTab17.Text = "Prêts"
        Me.tabEdition.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab11, UltraTab15, UltraTab16, UltraTab17})
        '
        'UltraTabSharedControlsPage2
        '
        Me.UltraTabSharedControlsPage2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage2.Name = "UltraTabSharedControlsPage2"
        Me.UltraTabSharedControlsPage2.Size = New System.Drawing.Size(975, 425)
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.Label5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label5.Location = New System.Drawing.Point(9, 24)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(414, 24)
        Me.Label5.TabIndex = 52
        Me.Label5.Text = "Editions liées à la gestion des Clés"
        '
        'tabPageConfiguration
        '
        Me.tabPageConfiguration.Controls.Add(Me.tabConfig)
        Me.tabPageConfiguration.Controls.Add(Me.Label6)
        Me.tabPageConfiguration.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageConfiguration.Name = "tabPageConfiguration"
        Me.tabPageConfiguration.Size = New System.Drawing.Size(1002, 526)
        '
        'tabConfig
        '
        Me.tabConfig.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance63.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance63.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        Me.tabConfig.ClientAreaAppearance = Appearance63
        Me.tabConfig.Controls.Add(Me.UltraTabSharedControlsPage4)
        Me.tabConfig.Controls.Add(Me.tabPageConfigCategorie)
        Me.tabConfig.Controls.Add(Me.tabPageConfigFournisseur)
        Me.tabConfig.Controls.Add(Me.tabPageConfigBatiment)
        Me.tabConfig.Controls.Add(Me.tabPageConfigCategorieHote_Inutile)
        Me.tabConfig.Controls.Add(Me.tabPageConfigClef)
        Me.tabConfig.Controls.Add(Me.tabPageConfigPorte)
        Me.tabConfig.ImageTransparentColor = System.Drawing.Color.Empty
        Me.tabConfig.Location = New System.Drawing.Point(10, 55)
        Me.tabConfig.MinTabWidth = 140
        Me.tabConfig.Name = "tabConfig"
        Me.tabConfig.SharedControlsPage = Me.UltraTabSharedControlsPage4
        Me.tabConfig.Size = New System.Drawing.Size(980, 457)
        Me.tabConfig.TabIndex = 97
        UltraTab18.Key = "Batiment"
        UltraTab18.TabPage = Me.tabPageConfigBatiment
        UltraTab18.Text = "Bâtiments"
        UltraTab19.Key = "Categorie"
        UltraTab19.TabPage = Me.tabPageConfigCategorie
        UltraTab19.Text = "Catégories de Clés"
        UltraTab28.Key = "Fournisseur"
        UltraTab28.TabPage = Me.tabPageConfigFournisseur
        UltraTab28.Text = "Fournisseurs de Clés"
        UltraTab29.Key = "Porte"
        UltraTab29.TabPage = Me.tabPageConfigPorte
        UltraTab29.Text = "Portes"
        UltraTab5.Key = "Cle"
        UltraTab5.TabPage = Me.tabPageConfigClef
        UltraTab5.Text = "Clés"
        UltraTab6.Key = "TypeHote"
        UltraTab6.TabPage = Me.tabPageConfigCategorieHote_Inutile
        UltraTab6.Text = "Catégories d'Hôtes"
        UltraTab6.Visible = False
        Me.tabConfig.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab18, UltraTab19, UltraTab28, UltraTab29, UltraTab5, UltraTab6})
        '
        'UltraTabSharedControlsPage4
        '
        Me.UltraTabSharedControlsPage4.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage4.Name = "UltraTabSharedControlsPage4"
        Me.UltraTabSharedControlsPage4.Size = New System.Drawing.Size(976, 431)
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.Label6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label6.Location = New System.Drawing.Point(10, 10)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(303, 24)
        Me.Label6.TabIndex = 52
        Me.Label6.Text = "Configuration du module Clés"
        '
        'tabClef
        '
        Appearance58.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Me.tabClef.Appearance = Appearance58
        Me.tabClef.BackColorInternal = System.Drawing.Color.WhiteSmoke
        Appearance59.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance59.BackGradientStyle = Infragistics.Win.GradientStyle.None
        Me.tabClef.ClientAreaAppearance = Appearance59
        Me.tabClef.Controls.Add(Me.tabPageDetenteur)
        Me.tabClef.Controls.Add(Me.tabPageClef)
        Me.tabClef.Controls.Add(Me.tabPagePorte)
        Me.tabClef.Controls.Add(Me.tabPageConfiguration)
        Me.tabClef.Controls.Add(Me.tabPageEdition)
        Me.tabClef.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabClef.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabClef.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.tabClef.Location = New System.Drawing.Point(0, 0)
        Me.tabClef.MinTabWidth = 120
        Me.tabClef.Name = "tabClef"
        Appearance61.BackColor = System.Drawing.Color.White
        Appearance61.BackColor2 = System.Drawing.Color.MediumAquamarine
        Appearance61.FontData.BoldAsString = "True"
        Appearance61.FontData.Name = "Trebuchet MS"
        Appearance61.FontData.SizeInPoints = 10.0!
        Me.tabClef.SelectedTabAppearance = Appearance61
        Me.tabClef.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabClef.Size = New System.Drawing.Size(1006, 562)
        Me.tabClef.TabIndex = 1
        UltraTab1.Key = "Hote"
        UltraTab1.TabPage = Me.tabPageDetenteur
        UltraTab1.Text = "Détenteurs"
        UltraTab2.Key = "Cle"
        UltraTab2.TabPage = Me.tabPageClef
        UltraTab2.Text = "Clés"
        UltraTab3.Key = "Porte"
        UltraTab3.TabPage = Me.tabPagePorte
        UltraTab3.Text = "Portes"
        UltraTab4.Key = "Edition"
        UltraTab4.TabPage = Me.tabPageEdition
        UltraTab4.Text = "Editions"
        UltraTab7.Key = "Configuration"
        UltraTab7.TabPage = Me.tabPageConfiguration
        UltraTab7.Text = "Configuration"
        Me.tabClef.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3, UltraTab4, UltraTab7})
        Me.tabClef.TabSize = New System.Drawing.Size(0, 30)
        Me.tabClef.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Standard
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(1002, 526)
        '
        'TS_SelectPrinter1
        '
        Me.TS_SelectPrinter1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TS_SelectPrinter1.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.TS_SelectPrinter1.Location = New System.Drawing.Point(10, 27)
        Me.TS_SelectPrinter1.Name = "TS_SelectPrinter1"
        Me.TS_SelectPrinter1.PrinterName = ""
        Me.TS_SelectPrinter1.PrinterSelectedIsDefault = False
        Me.TS_SelectPrinter1.Size = New System.Drawing.Size(219, 23)
        Me.TS_SelectPrinter1.TabIndex = 1
        '
        'TS_BoutonPrint1
        '
        Me.TS_BoutonPrint1.BackColor = System.Drawing.Color.Transparent
        Me.TS_BoutonPrint1.Location = New System.Drawing.Point(260, 20)
        Me.TS_BoutonPrint1.Name = "TS_BoutonPrint1"
        Me.TS_BoutonPrint1.Size = New System.Drawing.Size(80, 33)
        Me.TS_BoutonPrint1.TabIndex = 2
        '
        'frmClef
        '
        Me.ClientSize = New System.Drawing.Size(1014, 591)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frmClef"
        Me.Text = "Gestion des Clés"
        Me.pnlForm.ResumeLayout(False)
        Me.tabPageEditionHote.ResumeLayout(False)
        Me.grpEditionHote.ResumeLayout(False)
        CType(Me.optEditionHote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpImprimanteHote.ResumeLayout(False)
        Me.tabPageEditionClef.ResumeLayout(False)
        Me.grpEditionClef.ResumeLayout(False)
        Me.grpEditionClef.PerformLayout()
        CType(Me.cboEditionClefFamille, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboEditionClefCategorie, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optEditionClef, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpImprimanteClef.ResumeLayout(False)
        Me.tabPageEditionPorte.ResumeLayout(False)
        Me.grpEditionPorte.ResumeLayout(False)
        Me.grpEditionPorte.PerformLayout()
        CType(Me.cboEditionPorteBatiment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboEditionPortePorte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optEditionPorte, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpImprimantePorte.ResumeLayout(False)
        Me.tabPageEditionPret.ResumeLayout(False)
        Me.tabPageEditionPret.PerformLayout()
        Me.grpEditionPret.ResumeLayout(False)
        Me.grpEditionPret.PerformLayout()
        CType(Me.dtDateExpiration, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optEditionPret, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpImprimantePret.ResumeLayout(False)
        Me.tabPageConfigBatiment.ResumeLayout(False)
        Me.tabPageConfigCategorie.ResumeLayout(False)
        Me.tabPageConfigFournisseur.ResumeLayout(False)
        Me.tabPageConfigPorte.ResumeLayout(False)
        Me.tabPageConfigClef.ResumeLayout(False)
        Me.tabPageDetenteur.ResumeLayout(False)
        Me.tabPageDetenteur.PerformLayout()
        CType(Me.cboTypeHote, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboGroupe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageClef.ResumeLayout(False)
        Me.tabPageClef.PerformLayout()
        CType(Me.cboCategorie, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPagePorte.ResumeLayout(False)
        Me.tabPagePorte.PerformLayout()
        CType(Me.cboBatiment, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageEdition.ResumeLayout(False)
        CType(Me.tabEdition, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabEdition.ResumeLayout(False)
        Me.tabPageConfiguration.ResumeLayout(False)
        CType(Me.tabConfig, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabConfig.ResumeLayout(False)
        CType(Me.tabClef, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabClef.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
