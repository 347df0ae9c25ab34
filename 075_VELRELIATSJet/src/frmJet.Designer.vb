Partial Public Class frmJet
    Inherits VELRELIA.Forms.FormTS

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmJet))
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Imprimer un justificatif regroupant plusieurs ventes de cartes jetables.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Pour le sens croissant ou décroissant, utilisez l'icône AZ ci-contre." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Note : Lors d'un changement de l'ordre de tri, la position de la fiche est conservée.", Infragistics.Win.ToolTipImage.Default, "Ordre de tri", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo
        Dim ValueList1 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Annule la vente de cette carte.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Consommer cette carte comme si elle était passée a la borne.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Rendre cette carte inutilisable.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Vendre cette carte. Vendre et/ou activer une série de cartes.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Vous pouvez vous servir de ce numéro pour passer au Self" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "sans avoir à présen" & _
                "ter la carte dans le lecteur." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Au Self, utilisez la fonction F3 (carte oubliée) et taper le numéro d" & _
                "u Ticket.", Infragistics.Win.ToolTipImage.Default, "Numéro du Ticket", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        UltraToolTipInfo1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo(resources.GetString("expHote.UltraToolTip"), Infragistics.Win.ToolTipImage.Default, "Mémo", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.tabPageFiche = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.cmdImprimerRecuGroupe = New VELRELIA.ControlsLook.TS_Bouton
        Me.cboTri = New VELRELIA.ControlsLook.TS_ComboTri
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmdAnnulerConso = New VELRELIA.ControlsLook.TS_Bouton
        Me.Label12 = New System.Windows.Forms.Label
        Me.cmdAnnulerVente = New VELRELIA.ControlsLook.TS_Bouton
        Me.cmdConsommer = New VELRELIA.ControlsLook.TS_Bouton
        Me.cmdBruler = New VELRELIA.ControlsLook.TS_Bouton
        Me.cmdVente = New VELRELIA.ControlsLook.TS_Bouton
        Me.lblNumTicket = New Infragistics.Win.Misc.UltraLabel
        Me.cmdImprimerRecu = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.grdConsommation = New VELRELIA.ControlsLook.TS_Grid
        Me.expHote = New Infragistics.Win.Misc.UltraExpandableGroupBox
        Me.UltraExpandableGroupBoxPanel1 = New Infragistics.Win.Misc.UltraExpandableGroupBoxPanel
        Me.txtMemo = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtUtilisateur = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblTitreUtilisateur = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreMemo = New Infragistics.Win.Misc.UltraLabel
        Me.pnlFicheCJ = New Iocomp.Instrumentation.Professional.Panel
        Me.pnlActiveModif = New System.Windows.Forms.Panel
        Me.pnlSupprimer = New System.Windows.Forms.Panel
        Me.cboFicheEtab = New VELRELIA.ControlsLook.TS_ComboEtab
        Me.cboAppli = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.UltraLabel6 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel17 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel
        Me.lblPrix_Montant = New Infragistics.Win.Misc.UltraLabel
        Me.txtQuantite = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.lblQuantite = New Infragistics.Win.Misc.UltraLabel
        Me.lblFicheEtab = New Infragistics.Win.Misc.UltraLabel
        Me.lblTarifCJ = New Infragistics.Win.Misc.UltraLabel
        Me.dtLimiteValidite = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
        Me.lblUsage = New Infragistics.Win.Misc.UltraLabel
        Me.cboUsage = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.cboDistributeur = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.cboTarifCJ = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.lblNumCarte = New Infragistics.Win.Misc.UltraLabel
        Me.pnlFicheActivation = New System.Windows.Forms.Panel
        Me.txtCarteFin = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.txtCarteDebut = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.UltraLabel24 = New Infragistics.Win.Misc.UltraLabel
        Me.pnlConsommation = New System.Windows.Forms.Panel
        Me.txtVendu = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtPurge = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel18 = New Infragistics.Win.Misc.UltraLabel
        Me.txtBrule = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel
        Me.txtActive = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblTitrePurge = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel19 = New Infragistics.Win.Misc.UltraLabel
        Me.txtSolde = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblConsommation = New Infragistics.Win.Misc.UltraLabel
        Me.lblTicket = New Infragistics.Win.Misc.UltraLabel
        Me.txtCarte = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.cmdRecherche = New Infragistics.Win.Misc.UltraButton
        Me.cboFicheFiltreEtab = New VELRELIA.ControlsLook.TS_ComboEtab
        Me.chkAfficheCJPurgee = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.Panel1 = New Iocomp.Instrumentation.Professional.Panel
        Me.ctrlEncaissement = New VELRELIA.TSCompta.TS_Encaissement
        Me.BoutonsFicheCJ = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.lblFicheTitre = New Infragistics.Win.Misc.UltraLabel
        Me.NavBarCJ = New VELRELIA.ControlsActif.TS_NavBar
        Me.txtTotalCJRepasNonConsommes = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel12 = New Infragistics.Win.Misc.UltraLabel
        Me.pnlVenteCarteActive = New Iocomp.Instrumentation.Professional.Panel
        Me.grdCarte = New VELRELIA.ControlsLook.TS_Grid
        Me.cboAppliCarteActive = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.UltraLabel11 = New Infragistics.Win.Misc.UltraLabel
        Me.lblInfoSupOuVente = New Infragistics.Win.Misc.UltraLabel
        Me.pnlMsgAucunEnreg = New System.Windows.Forms.Panel
        Me.lblMsgAucunEnreg = New Infragistics.Win.Misc.UltraLabel
        Me.imgInfo = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.tabPageHistorique = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.grpPeriodeHisto = New System.Windows.Forms.GroupBox
        Me.tsPeriodeHisto = New VELRELIA.ControlsLook.TS_Periode
        Me.BoutonsHistoSupprimer = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.cmdHistoAppliquer = New VELRELIA.ControlsLook.TS_BoutonAppliquer
        Me.grpHistoSelection = New System.Windows.Forms.GroupBox
        Me.chkHistoPhotocopie = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkHistoCafet = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkHistoSelf = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.cboHistoEtab = New VELRELIA.ControlsLook.TS_ComboEtab
        Me.grdHistoCJ = New VELRELIA.ControlsLook.TS_Grid
        Me.lblTitreHisto = New System.Windows.Forms.Label
        Me.tabPageEdition = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.cmdEditionAppliquer = New VELRELIA.ControlsLook.TS_BoutonAppliquer
        Me.cboEditionEtab = New VELRELIA.ControlsLook.TS_ComboEtab
        Me.chkEditionIgnoreDate = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.grpPeriodeEdition = New System.Windows.Forms.GroupBox
        Me.tsPeriodeEdition = New VELRELIA.ControlsLook.TS_Periode
        Me.lblInfoPeriode = New System.Windows.Forms.Label
        Me.grpEdition = New System.Windows.Forms.GroupBox
        Me.chkEditionNonVendu = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkEditionNonConso = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.imgAccoladeRecycle = New System.Windows.Forms.PictureBox
        Me.chkEditionVendu = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkEditionConso = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkEditionRecycle = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.optEditionCJ = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.grdEditionCJ = New VELRELIA.ControlsLook.TS_Grid
        Me.cmdImprimer = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.lblTitre = New System.Windows.Forms.Label
        Me.tabPageConfiguration = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.cmdPurger = New VELRELIA.ControlsLook.TS_Bouton
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblTitreBorne2 = New Infragistics.Win.Misc.UltraLabel
        Me.lblDefCarteAttribution1 = New Infragistics.Win.Misc.UltraLabel
        Me.txtBorne1 = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.txtBorne2 = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.lblDefCarteAttribution3 = New Infragistics.Win.Misc.UltraLabel
        Me.txtSerieAttribution = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.optCarteAttribution = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.lblDefCarteAttribution2 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTexteInfo = New System.Windows.Forms.Label
        Me.UltraPictureBox2 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.BoutonsJetDistrib = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.grdJetDistrib = New VELRELIA.ControlsLook.TS_Grid
        Me.cboConfigEtab = New VELRELIA.ControlsLook.TS_ComboEtab
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel
        Me.tabConfiguration = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.UltraTabSharedControlsPage5 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.Label16 = New System.Windows.Forms.Label
        Me.UltraPictureBox1 = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.cmdKioskPurge = New VELRELIA.ControlsLook.TS_Bouton
        Me.cmdKioskSelectAll = New VELRELIA.ControlsLook.TS_Bouton
        Me.cmdKioskVente = New VELRELIA.ControlsLook.TS_Bouton
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.grdJetDispo = New VELRELIA.ControlsLook.TS_Grid
        Me.grdJetKiosk = New VELRELIA.ControlsLook.TS_Grid
        Me.tabJet = New VELRELIA.ControlsLook.TS_TabControl(Me.components)
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.lblEtab = New Infragistics.Win.Misc.UltraLabel
        Me.ToolTip = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.UltraExpandableGroupBox2 = New Infragistics.Win.Misc.UltraExpandableGroupBox
        Me.UltraExpandableGroupBoxPanel3 = New Infragistics.Win.Misc.UltraExpandableGroupBoxPanel
        Me.pnlForm.SuspendLayout()
        Me.tabPageFiche.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.expHote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.expHote.SuspendLayout()
        Me.UltraExpandableGroupBoxPanel1.SuspendLayout()
        CType(Me.txtMemo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUtilisateur, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlFicheCJ.SuspendLayout()
        Me.pnlActiveModif.SuspendLayout()
        Me.pnlSupprimer.SuspendLayout()
        CType(Me.cboAppli, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtQuantite, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtLimiteValidite, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboUsage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboDistributeur, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTarifCJ, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlFicheActivation.SuspendLayout()
        CType(Me.txtCarteFin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCarteDebut, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlConsommation.SuspendLayout()
        CType(Me.txtVendu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPurge, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBrule, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtActive, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSolde, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCarte, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.txtTotalCJRepasNonConsommes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlVenteCarteActive.SuspendLayout()
        CType(Me.cboAppliCarteActive, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMsgAucunEnreg.SuspendLayout()
        Me.tabPageHistorique.SuspendLayout()
        Me.grpPeriodeHisto.SuspendLayout()
        Me.grpHistoSelection.SuspendLayout()
        Me.tabPageEdition.SuspendLayout()
        Me.grpPeriodeEdition.SuspendLayout()
        Me.grpEdition.SuspendLayout()
        CType(Me.imgAccoladeRecycle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optEditionCJ, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageConfiguration.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.txtBorne1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBorne2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSerieAttribution, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optCarteAttribution, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabConfiguration, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabConfiguration.SuspendLayout()
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.tabJet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabJet.SuspendLayout()
        CType(Me.UltraExpandableGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraExpandableGroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.tabJet)
        Me.pnlForm.Size = New System.Drawing.Size(1006, 581)
        Me.pnlForm.Controls.SetChildIndex(Me.tabJet, 0)
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(2, 24)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(99, 135)
        '
        'tabPageFiche
        '
        Me.tabPageFiche.Controls.Add(Me.cmdImprimerRecuGroupe)
        Me.tabPageFiche.Controls.Add(Me.cboTri)
        Me.tabPageFiche.Controls.Add(Me.GroupBox3)
        Me.tabPageFiche.Controls.Add(Me.cmdAnnulerConso)
        Me.tabPageFiche.Controls.Add(Me.Label12)
        Me.tabPageFiche.Controls.Add(Me.cmdAnnulerVente)
        Me.tabPageFiche.Controls.Add(Me.cmdConsommer)
        Me.tabPageFiche.Controls.Add(Me.cmdBruler)
        Me.tabPageFiche.Controls.Add(Me.cmdVente)
        Me.tabPageFiche.Controls.Add(Me.lblNumTicket)
        Me.tabPageFiche.Controls.Add(Me.cmdImprimerRecu)
        Me.tabPageFiche.Controls.Add(Me.grdConsommation)
        Me.tabPageFiche.Controls.Add(Me.expHote)
        Me.tabPageFiche.Controls.Add(Me.pnlFicheCJ)
        Me.tabPageFiche.Controls.Add(Me.cmdRecherche)
        Me.tabPageFiche.Controls.Add(Me.cboFicheFiltreEtab)
        Me.tabPageFiche.Controls.Add(Me.chkAfficheCJPurgee)
        Me.tabPageFiche.Controls.Add(Me.Panel1)
        Me.tabPageFiche.Controls.Add(Me.BoutonsFicheCJ)
        Me.tabPageFiche.Controls.Add(Me.lblFicheTitre)
        Me.tabPageFiche.Controls.Add(Me.NavBarCJ)
        Me.tabPageFiche.Controls.Add(Me.txtTotalCJRepasNonConsommes)
        Me.tabPageFiche.Controls.Add(Me.UltraLabel12)
        Me.tabPageFiche.Controls.Add(Me.pnlVenteCarteActive)
        Me.tabPageFiche.Controls.Add(Me.pnlMsgAucunEnreg)
        Me.tabPageFiche.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageFiche.Name = "tabPageFiche"
        Me.tabPageFiche.Size = New System.Drawing.Size(1002, 545)
        '
        'cmdImprimerRecuGroupe
        '
        Appearance16.Image = CType(resources.GetObject("Appearance3.Image"), Object)
        Me.cmdImprimerRecuGroupe.Appearance = Appearance16
        Me.cmdImprimerRecuGroupe.BackColor = System.Drawing.Color.Transparent
        Me.cmdImprimerRecuGroupe.ImageSize = New System.Drawing.Size(16, 16)
        Me.cmdImprimerRecuGroupe.Location = New System.Drawing.Point(431, 392)
        Me.cmdImprimerRecuGroupe.Name = "cmdImprimerRecuGroupe"
        Me.cmdImprimerRecuGroupe.Size = New System.Drawing.Size(90, 35)
        Me.cmdImprimerRecuGroupe.TabIndex = 150
        Me.cmdImprimerRecuGroupe.Text = "Justificatif"
        UltraToolTipInfo3.ToolTipText = "Imprimer un justificatif regroupant plusieurs ventes de cartes jetables."
        Me.ToolTip.SetUltraToolTip(Me.cmdImprimerRecuGroupe, UltraToolTipInfo3)
        '
        'cboTri
        '
        Me.cboTri.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cboTri.DataValue = Nothing
        Me.cboTri.DisplayText = ""
        Me.cboTri.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTri.Location = New System.Drawing.Point(665, 30)
        Me.cboTri.Name = "cboTri"
        Me.cboTri.Ordre = VELRELIA.Global.OrdreTri.Croissant
        Me.cboTri.Size = New System.Drawing.Size(181, 19)
        Me.cboTri.TabIndex = 142
        UltraToolTipInfo4.ToolTipText = "Pour le sens croissant ou décroissant, utilisez l'icône AZ ci-contre." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Note : Lors d'un changement de l'ordre de" & _
            " tri, la position de la fiche est conservée."
        UltraToolTipInfo4.ToolTipTitle = "Ordre de tri"
        Me.ToolTip.SetUltraToolTip(Me.cboTri, UltraToolTipInfo4)
        Me.cboTri.ValueList = ValueList1
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Location = New System.Drawing.Point(415, 436)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(119, 105)
        Me.GroupBox3.TabIndex = 138
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Légende"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label6.Location = New System.Drawing.Point(11, 81)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(20, 15)
        Me.Label6.TabIndex = 0
        Me.Label6.Tag = ""
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.LightPink
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label4.Location = New System.Drawing.Point(11, 49)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(20, 15)
        Me.Label4.TabIndex = 0
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label5.Location = New System.Drawing.Point(11, 65)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(20, 15)
        Me.Label5.TabIndex = 0
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Location = New System.Drawing.Point(36, 81)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(55, 15)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "Recyclée"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(36, 65)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(55, 15)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Brûlée"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(36, 49)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(90, 15)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Consommée"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(36, 33)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(55, 15)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Vendue"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(36, 17)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(55, 15)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Activée"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label3.Location = New System.Drawing.Point(11, 33)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(20, 15)
        Me.Label3.TabIndex = 0
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label2.Location = New System.Drawing.Point(11, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(20, 15)
        Me.Label2.TabIndex = 0
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdAnnulerConso
        '
        Appearance6.FontData.Name = "Tahoma"
        Appearance6.FontData.SizeInPoints = 6.75!
        Appearance6.Image = CType(resources.GetObject("Appearance4.Image"), Object)
        Me.cmdAnnulerConso.Appearance = Appearance6
        Me.cmdAnnulerConso.BackColor = System.Drawing.Color.Transparent
        Me.cmdAnnulerConso.ImageSize = New System.Drawing.Size(16, 16)
        Me.cmdAnnulerConso.Location = New System.Drawing.Point(431, 307)
        Me.cmdAnnulerConso.Name = "cmdAnnulerConso"
        Me.cmdAnnulerConso.Size = New System.Drawing.Size(90, 35)
        Me.cmdAnnulerConso.TabIndex = 133
        Me.cmdAnnulerConso.Text = "Annuler la consommation"
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Location = New System.Drawing.Point(542, 33)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(129, 15)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "Tri des cartes par :"
        '
        'cmdAnnulerVente
        '
        Appearance7.FontData.Name = "Tahoma"
        Appearance7.FontData.SizeInPoints = 6.75!
        Appearance7.Image = CType(resources.GetObject("Appearance5.Image"), Object)
        Me.cmdAnnulerVente.Appearance = Appearance7
        Me.cmdAnnulerVente.BackColor = System.Drawing.Color.Transparent
        Me.cmdAnnulerVente.ImageSize = New System.Drawing.Size(13, 13)
        Me.cmdAnnulerVente.Location = New System.Drawing.Point(431, 272)
        Me.cmdAnnulerVente.Name = "cmdAnnulerVente"
        Me.cmdAnnulerVente.Size = New System.Drawing.Size(90, 35)
        Me.cmdAnnulerVente.TabIndex = 133
        Me.cmdAnnulerVente.Text = "Annuler la vente"
        UltraToolTipInfo5.ToolTipText = "Annule la vente de cette carte."
        Me.ToolTip.SetUltraToolTip(Me.cmdAnnulerVente, UltraToolTipInfo5)
        '
        'cmdConsommer
        '
        Appearance8.FontData.Name = "Tahoma"
        Appearance8.Image = CType(resources.GetObject("Appearance6.Image"), Object)
        Me.cmdConsommer.Appearance = Appearance8
        Me.cmdConsommer.BackColor = System.Drawing.Color.Transparent
        Me.cmdConsommer.ImageSize = New System.Drawing.Size(16, 16)
        Me.cmdConsommer.Location = New System.Drawing.Point(431, 222)
        Me.cmdConsommer.Name = "cmdConsommer"
        Me.cmdConsommer.Size = New System.Drawing.Size(90, 34)
        Me.cmdConsommer.TabIndex = 133
        Me.cmdConsommer.Text = "Consommer"
        UltraToolTipInfo6.ToolTipText = "Consommer cette carte comme si elle était passée a la borne."
        Me.ToolTip.SetUltraToolTip(Me.cmdConsommer, UltraToolTipInfo6)
        '
        'cmdBruler
        '
        Appearance9.FontData.Name = "Tahoma"
        Appearance9.Image = CType(resources.GetObject("Appearance7.Image"), Object)
        Me.cmdBruler.Appearance = Appearance9
        Me.cmdBruler.BackColor = System.Drawing.Color.Transparent
        Me.cmdBruler.ImageSize = New System.Drawing.Size(16, 16)
        Me.cmdBruler.Location = New System.Drawing.Point(431, 188)
        Me.cmdBruler.Name = "cmdBruler"
        Me.cmdBruler.Size = New System.Drawing.Size(90, 34)
        Me.cmdBruler.TabIndex = 133
        Me.cmdBruler.Text = "Brûler"
        UltraToolTipInfo7.ToolTipText = "Rendre cette carte inutilisable."
        Me.ToolTip.SetUltraToolTip(Me.cmdBruler, UltraToolTipInfo7)
        '
        'cmdVente
        '
        Appearance10.Image = CType(resources.GetObject("Appearance8.Image"), Object)
        Me.cmdVente.Appearance = Appearance10
        Me.cmdVente.BackColor = System.Drawing.Color.Transparent
        Me.cmdVente.ImageSize = New System.Drawing.Size(13, 13)
        Me.cmdVente.Location = New System.Drawing.Point(431, 154)
        Me.cmdVente.Name = "cmdVente"
        Me.cmdVente.Size = New System.Drawing.Size(90, 33)
        Me.cmdVente.TabIndex = 133
        Me.cmdVente.Text = "Vendre"
        UltraToolTipInfo8.ToolTipText = "Vendre cette carte. Vendre et/ou activer une série de cartes."
        Me.ToolTip.SetUltraToolTip(Me.cmdVente, UltraToolTipInfo8)
        '
        'lblNumTicket
        '
        Appearance41.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance41.ForeColor = System.Drawing.Color.DarkOrchid
        Appearance41.ForeColorDisabled = System.Drawing.Color.DarkOrchid
        Appearance41.TextHAlignAsString = "Left"
        Appearance41.TextVAlignAsString = "Middle"
        Me.lblNumTicket.Appearance = Appearance41
        Me.lblNumTicket.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblNumTicket.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumTicket.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblNumTicket.Location = New System.Drawing.Point(292, 56)
        Me.lblNumTicket.Name = "lblNumTicket"
        Me.lblNumTicket.Size = New System.Drawing.Size(47, 20)
        Me.lblNumTicket.TabIndex = 121
        Me.lblNumTicket.Tag = ""
        Me.lblNumTicket.Text = "00000"
        UltraToolTipInfo9.ToolTipText = "Vous pouvez vous servir de ce numéro pour passer au Self" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "sans avoir à présenter la carte dans le lecteur." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Au Self, utilisez la fonction F3 (carte oubliée" & _
            ") et taper le numéro du Ticket."
        UltraToolTipInfo9.ToolTipTitle = "Numéro du Ticket"
        Me.ToolTip.SetUltraToolTip(Me.lblNumTicket, UltraToolTipInfo9)
        '
        'cmdImprimerRecu
        '
        Me.cmdImprimerRecu.BackColor = System.Drawing.Color.Transparent
        Me.cmdImprimerRecu.Location = New System.Drawing.Point(437, 358)
        Me.cmdImprimerRecu.Name = "cmdImprimerRecu"
        Me.cmdImprimerRecu.Size = New System.Drawing.Size(88, 36)
        Me.cmdImprimerRecu.TabIndex = 125
        '
        'grdConsommation
        '
        Me.grdConsommation.ActiveCell = Nothing
        Me.grdConsommation.ActiveRow = Nothing
        Me.grdConsommation.AfficheAjoutPanier = False
        Me.grdConsommation.AfficheAucuneDonnee = False
        Me.grdConsommation.AfficheExpand = False
        Me.grdConsommation.AfficheExportExcel = False
        Me.grdConsommation.AfficheExportMail = False
        Me.grdConsommation.AfficheImprimer = False
        Me.grdConsommation.AfficheLigneActive = False
        Me.grdConsommation.AfficheNbLigne = False
        Me.grdConsommation.AfficheNbSelect = False
        Me.grdConsommation.AfficheRecherche = False
        Me.grdConsommation.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdConsommation.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdConsommation.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdConsommation.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.grdConsommation.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdConsommation.ColonneSelect = Nothing
        Me.grdConsommation.ColToSearch = Nothing
        Me.grdConsommation.ColumnsSortedByValue = CType(resources.GetObject("grdConsommation.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdConsommation.CreationFilter = Nothing
        Me.grdConsommation.DataErrorCellAppearance = Appearance14
        Me.grdConsommation.DataSource = Nothing
        Me.grdConsommation.DefaultRowHeight = -1
        Me.grdConsommation.ExpandDetail = True
        Me.grdConsommation.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default
        Me.grdConsommation.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.Default
        Me.grdConsommation.LigneActive = 0
        Me.grdConsommation.Location = New System.Drawing.Point(144, 280)
        Me.grdConsommation.MarqueeText = ""
        Me.grdConsommation.ModeEdit = VELRELIA.ControlsLook.ModeEdit.READ_ONLY
        Me.grdConsommation.ModeExpand = VELRELIA.ControlsLook.ModeExpand.ALL
        Me.grdConsommation.Name = "grdConsommation"
        Me.grdConsommation.NbSelect = 0
        Me.grdConsommation.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdConsommation.RowSelectorWidth = 0
        Me.grdConsommation.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Default
        Me.grdConsommation.RowSpacingBefore = -1
        Me.grdConsommation.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdConsommation.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdConsommation.Size = New System.Drawing.Size(185, 47)
        Me.grdConsommation.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdConsommation.TabIndex = 3
        Me.grdConsommation.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdConsommation.ToolTipText = ""
        Me.grdConsommation.UnSelectRow = True
        Me.grdConsommation.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'expHote
        '
        Appearance15.BackColor = System.Drawing.Color.WhiteSmoke
        Me.expHote.Appearance = Appearance15
        Me.expHote.Controls.Add(Me.UltraExpandableGroupBoxPanel1)
        Me.expHote.ExpandedSize = New System.Drawing.Size(367, 101)
        Me.expHote.Location = New System.Drawing.Point(27, 407)
        Me.expHote.Name = "expHote"
        Me.expHote.Size = New System.Drawing.Size(367, 97)
        Me.expHote.TabIndex = 2
        Me.expHote.Text = "Pour mémo"
        UltraToolTipInfo1.ToolTipText = resources.GetString("UltraToolTipInfo8.ToolTipText")
        UltraToolTipInfo1.ToolTipTitle = "Mémo"
        Me.ToolTip.SetUltraToolTip(Me.expHote, UltraToolTipInfo1)
        '
        'UltraExpandableGroupBoxPanel1
        '
        Me.UltraExpandableGroupBoxPanel1.Controls.Add(Me.txtMemo)
        Me.UltraExpandableGroupBoxPanel1.Controls.Add(Me.txtUtilisateur)
        Me.UltraExpandableGroupBoxPanel1.Controls.Add(Me.lblTitreUtilisateur)
        Me.UltraExpandableGroupBoxPanel1.Controls.Add(Me.lblTitreMemo)
        Me.UltraExpandableGroupBoxPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraExpandableGroupBoxPanel1.Location = New System.Drawing.Point(3, 19)
        Me.UltraExpandableGroupBoxPanel1.Name = "UltraExpandableGroupBoxPanel1"
        Me.UltraExpandableGroupBoxPanel1.Size = New System.Drawing.Size(361, 75)
        Me.UltraExpandableGroupBoxPanel1.TabIndex = 0
        '
        'txtMemo
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance1.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance1.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtMemo.Appearance = Appearance1
        Me.txtMemo.BackColor = System.Drawing.SystemColors.Window
        Me.txtMemo.Location = New System.Drawing.Point(114, 24)
        Me.txtMemo.MaxLength = 250
        Me.txtMemo.Multiline = True
        Me.txtMemo.Name = "txtMemo"
        Me.txtMemo.Size = New System.Drawing.Size(185, 45)
        Me.txtMemo.TabIndex = 2
        '
        'txtUtilisateur
        '
        Appearance2.BackColor = System.Drawing.SystemColors.Window
        Appearance2.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance2.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance2.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtUtilisateur.Appearance = Appearance2
        Me.txtUtilisateur.BackColor = System.Drawing.SystemColors.Window
        Me.txtUtilisateur.Location = New System.Drawing.Point(114, 3)
        Me.txtUtilisateur.MaxLength = 80
        Me.txtUtilisateur.Name = "txtUtilisateur"
        Me.txtUtilisateur.Size = New System.Drawing.Size(185, 22)
        Me.txtUtilisateur.TabIndex = 1
        '
        'lblTitreUtilisateur
        '
        Appearance3.ForeColor = System.Drawing.Color.Black
        Appearance3.ForeColorDisabled = System.Drawing.Color.Black
        Appearance3.TextHAlignAsString = "Left"
        Appearance3.TextVAlignAsString = "Middle"
        Me.lblTitreUtilisateur.Appearance = Appearance3
        Me.lblTitreUtilisateur.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreUtilisateur.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreUtilisateur.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreUtilisateur.Location = New System.Drawing.Point(67, 7)
        Me.lblTitreUtilisateur.Name = "lblTitreUtilisateur"
        Me.lblTitreUtilisateur.Size = New System.Drawing.Size(39, 15)
        Me.lblTitreUtilisateur.TabIndex = 0
        Me.lblTitreUtilisateur.Text = "Nom"
        '
        'lblTitreMemo
        '
        Appearance4.ForeColor = System.Drawing.Color.Black
        Appearance4.ForeColorDisabled = System.Drawing.Color.Black
        Appearance4.TextHAlignAsString = "Left"
        Appearance4.TextVAlignAsString = "Middle"
        Me.lblTitreMemo.Appearance = Appearance4
        Me.lblTitreMemo.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreMemo.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreMemo.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreMemo.Location = New System.Drawing.Point(67, 32)
        Me.lblTitreMemo.Name = "lblTitreMemo"
        Me.lblTitreMemo.Size = New System.Drawing.Size(49, 16)
        Me.lblTitreMemo.TabIndex = 0
        Me.lblTitreMemo.Text = "Mémo"
        '
        'pnlFicheCJ
        '
        Me.pnlFicheCJ.LoadingBegin()
        Me.pnlFicheCJ.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlFicheCJ.Bevel.Style = Iocomp.Types.BevelStyle.Flat
        Me.pnlFicheCJ.Border.Color = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pnlFicheCJ.Controls.Add(Me.pnlActiveModif)
        Me.pnlFicheCJ.Location = New System.Drawing.Point(18, 41)
        Me.pnlFicheCJ.Name = "pnlFicheCJ"
        Me.pnlFicheCJ.Size = New System.Drawing.Size(387, 471)
        Me.pnlFicheCJ.Title.Text = ""
        Me.pnlFicheCJ.LoadingEnd()
        '
        'pnlActiveModif
        '
        Me.pnlActiveModif.Controls.Add(Me.pnlSupprimer)
        Me.pnlActiveModif.Controls.Add(Me.lblNumCarte)
        Me.pnlActiveModif.Controls.Add(Me.pnlFicheActivation)
        Me.pnlActiveModif.Controls.Add(Me.pnlConsommation)
        Me.pnlActiveModif.Controls.Add(Me.lblTicket)
        Me.pnlActiveModif.Controls.Add(Me.txtCarte)
        Me.pnlActiveModif.Location = New System.Drawing.Point(9, 10)
        Me.pnlActiveModif.Name = "pnlActiveModif"
        Me.pnlActiveModif.Size = New System.Drawing.Size(360, 356)
        Me.pnlActiveModif.TabIndex = 1
        '
        'pnlSupprimer
        '
        Me.pnlSupprimer.Controls.Add(Me.cboFicheEtab)
        Me.pnlSupprimer.Controls.Add(Me.cboAppli)
        Me.pnlSupprimer.Controls.Add(Me.UltraLabel6)
        Me.pnlSupprimer.Controls.Add(Me.UltraLabel17)
        Me.pnlSupprimer.Controls.Add(Me.UltraLabel2)
        Me.pnlSupprimer.Controls.Add(Me.lblPrix_Montant)
        Me.pnlSupprimer.Controls.Add(Me.txtQuantite)
        Me.pnlSupprimer.Controls.Add(Me.lblQuantite)
        Me.pnlSupprimer.Controls.Add(Me.lblFicheEtab)
        Me.pnlSupprimer.Controls.Add(Me.lblTarifCJ)
        Me.pnlSupprimer.Controls.Add(Me.dtLimiteValidite)
        Me.pnlSupprimer.Controls.Add(Me.lblUsage)
        Me.pnlSupprimer.Controls.Add(Me.cboUsage)
        Me.pnlSupprimer.Controls.Add(Me.cboDistributeur)
        Me.pnlSupprimer.Controls.Add(Me.cboTarifCJ)
        Me.pnlSupprimer.Location = New System.Drawing.Point(10, 28)
        Me.pnlSupprimer.Name = "pnlSupprimer"
        Me.pnlSupprimer.Size = New System.Drawing.Size(350, 155)
        Me.pnlSupprimer.TabIndex = 133
        '
        'cboFicheEtab
        '
        Me.cboFicheEtab.ActiveRow = Nothing
        Me.cboFicheEtab.BackColor = System.Drawing.Color.Transparent
        Me.cboFicheEtab.ConfigCommune = False
        Me.cboFicheEtab.ForeColor = System.Drawing.Color.Navy
        Me.cboFicheEtab.Location = New System.Drawing.Point(107, 22)
        Me.cboFicheEtab.Name = "cboFicheEtab"
        Me.cboFicheEtab.SelectedRow = Nothing
        Me.cboFicheEtab.Size = New System.Drawing.Size(185, 23)
        Me.cboFicheEtab.TabIndex = 3
        Me.cboFicheEtab.ToujoursVisible = False
        Me.cboFicheEtab.Value = Nothing
        '
        'cboAppli
        '
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance5.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboAppli.Appearance = Appearance5
        Me.cboAppli.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboAppli.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.cboAppli.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboAppli.Location = New System.Drawing.Point(107, 44)
        Me.cboAppli.Name = "cboAppli"
        Me.cboAppli.Size = New System.Drawing.Size(185, 23)
        Me.cboAppli.TabIndex = 4
        '
        'UltraLabel6
        '
        Appearance11.ForeColor = System.Drawing.Color.Red
        Appearance11.ForeColorDisabled = System.Drawing.Color.Black
        Appearance11.TextHAlignAsString = "Left"
        Appearance11.TextVAlignAsString = "Middle"
        Me.UltraLabel6.Appearance = Appearance11
        Me.UltraLabel6.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel6.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel6.Location = New System.Drawing.Point(7, 135)
        Me.UltraLabel6.Name = "UltraLabel6"
        Me.UltraLabel6.Size = New System.Drawing.Size(263, 16)
        Me.UltraLabel6.TabIndex = 0
        Me.UltraLabel6.Text = "Valide jusqu'au =>> invisible depuis 3.1.10"
        Me.UltraLabel6.Visible = False
        '
        'UltraLabel17
        '
        Appearance12.ForeColor = System.Drawing.Color.Black
        Appearance12.ForeColorDisabled = System.Drawing.Color.Black
        Appearance12.TextHAlignAsString = "Left"
        Appearance12.TextVAlignAsString = "Middle"
        Me.UltraLabel17.Appearance = Appearance12
        Me.UltraLabel17.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel17.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel17.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel17.Location = New System.Drawing.Point(8, 48)
        Me.UltraLabel17.Name = "UltraLabel17"
        Me.UltraLabel17.Size = New System.Drawing.Size(95, 16)
        Me.UltraLabel17.TabIndex = 0
        Me.UltraLabel17.Text = "Application"
        '
        'UltraLabel2
        '
        Appearance13.ForeColor = System.Drawing.Color.Black
        Appearance13.ForeColorDisabled = System.Drawing.Color.Black
        Appearance13.TextHAlignAsString = "Left"
        Appearance13.TextVAlignAsString = "Middle"
        Me.UltraLabel2.Appearance = Appearance13
        Me.UltraLabel2.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel2.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UltraLabel2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel2.Location = New System.Drawing.Point(8, 113)
        Me.UltraLabel2.Name = "UltraLabel2"
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
    End Sub

End Class
