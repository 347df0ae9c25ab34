Partial Class TS_HoteAcces
    Inherits System.Windows.Forms.UserControl

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Dans le cas ou une 3ème carte non LorbeVo est affectée (comme par exemple une té" & _
        "lécommande d'accès).", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Le passage sera possible même pendant les jours non ouvrés.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Le passage à un lecteur ne prendra pas en compte les éventuelles anomalies", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Le passage sera possible même pendant les vacances.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Liste des tentatives de passage.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Liste des passages avec accès autorisé.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TS_HoteAcces))
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Tab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab(True)
        Dim Tab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim Tab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.tabPageAccesConfiguration = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.txtCarte3 = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblTitreCarte3 = New Infragistics.Win.Misc.UltraLabel
        Me.grpProfil = New Infragistics.Win.Misc.UltraGroupBox
        Me.chkHoteProfilAcces3 = New VELRELIA.ControlsLook.TS_CheckPropager
        Me.chkHoteProfilAcces1 = New VELRELIA.ControlsLook.TS_CheckPropager
        Me.chkHoteProfilAcces2 = New VELRELIA.ControlsLook.TS_CheckPropager
        Me.lnkPropagerProfil = New VELRELIA.ControlsLook.TS_LinkPropager
        Me.imgAccesProfil = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.lblTitreAccesProfil = New Infragistics.Win.Misc.UltraLabel
        Me.BoutonsAccesConfiguration = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.tabPageAccesHistorique = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.cmdPrintHistoAcces = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.chkAccesPassageRefuse = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.grpPeriode = New System.Windows.Forms.GroupBox
        Me.dtAccesHisto = New VELRELIA.ControlsLook.TS_Periode
        Me.imgAccesHistorique = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.grdAccesHistorique = New VELRELIA.ControlsLook.TS_Grid
        Me.chkAccesPassageValide = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.lblTitreAccesHistorique = New Infragistics.Win.Misc.UltraLabel
        Me.BoutonsAccesHistorique = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.tabPageAccesDroits = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.cmdGrille = New Infragistics.Win.Misc.UltraButton
        Me.cmdVisualiserRecap = New Infragistics.Win.Misc.UltraButton
        Me.cmdAccesPermis = New Infragistics.Win.Misc.UltraButton
        Me.grdGroupe = New VELRELIA.ControlsLook.TS_Grid
        Me.lblTitreGroupe = New Infragistics.Win.Misc.UltraLabel
        Me.BoutonsGroupe = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.lnkPropagerLecteur = New VELRELIA.ControlsLook.TS_LinkPropager
        Me.lblTitreRecapLecteur = New Infragistics.Win.Misc.UltraLabel
        Me.lblNoteRecapLecteur = New Infragistics.Win.Misc.UltraLabel
        Me.imgAccesDroit = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.grdAccesLecteur = New VELRELIA.ControlsLook.TS_Grid
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreAccesLecteur = New Infragistics.Win.Misc.UltraLabel
        Me.lblTitreAccesDroits = New Infragistics.Win.Misc.UltraLabel
        Me.BoutonsAccesLecteur = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
        Me.grdRecapLecteur = New VELRELIA.ControlsLook.TS_Grid
        Me.tabAcces = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.tabSharedPageAcces = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.imgAcces = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.lblTitreAcces = New Infragistics.Win.Misc.UltraLabel
        Me.ToolTip = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.chkAntiTimeBack = New VELRELIA.ControlsLook.TS_CheckPropager
        Me.tabPageAccesConfiguration.SuspendLayout()
        CType(Me.txtCarte3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpProfil, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpProfil.SuspendLayout()
        Me.tabPageAccesHistorique.SuspendLayout()
        Me.grpPeriode.SuspendLayout()
        Me.tabPageAccesDroits.SuspendLayout()
        CType(Me.tabAcces, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabAcces.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabPageAccesConfiguration
        '
        Me.tabPageAccesConfiguration.Controls.Add(Me.txtCarte3)
        Me.tabPageAccesConfiguration.Controls.Add(Me.lblTitreCarte3)
        Me.tabPageAccesConfiguration.Controls.Add(Me.grpProfil)
        Me.tabPageAccesConfiguration.Controls.Add(Me.lnkPropagerProfil)
        Me.tabPageAccesConfiguration.Controls.Add(Me.imgAccesProfil)
        Me.tabPageAccesConfiguration.Controls.Add(Me.lblTitreAccesProfil)
        Me.tabPageAccesConfiguration.Controls.Add(Me.BoutonsAccesConfiguration)
        Me.tabPageAccesConfiguration.Location = New System.Drawing.Point(2, 21)
        Me.tabPageAccesConfiguration.Name = "tabPageAccesConfiguration"
        Me.tabPageAccesConfiguration.Size = New System.Drawing.Size(573, 485)
        '
        'txtCarte3
        '
        Appearance3.BackColor = System.Drawing.SystemColors.Window
        Appearance3.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance3.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance3.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtCarte3.Appearance = Appearance3
        Me.txtCarte3.BackColor = System.Drawing.SystemColors.Window
        Me.txtCarte3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCarte3.Location = New System.Drawing.Point(110, 198)
        Me.txtCarte3.MaxLength = 20
        Me.txtCarte3.Name = "txtCarte3"
        Me.txtCarte3.Size = New System.Drawing.Size(164, 22)
        Me.txtCarte3.TabIndex = 6
        UltraToolTipInfo1.ToolTipText = "Dans le cas ou une 3ème carte non LorbeVo est affectée (comme par exemple une " & _
            "télécommande d'accès)."
        Me.ToolTip.SetUltraToolTip(Me.txtCarte3, UltraToolTipInfo1)
        '
        'lblTitreCarte3
        '
        Appearance13.ForeColor = System.Drawing.Color.Black
        Appearance13.ForeColorDisabled = System.Drawing.Color.Black
        Appearance13.TextHAlignAsString = "Left"
        Appearance13.TextVAlignAsString = "Middle"
        Me.lblTitreCarte3.Appearance = Appearance13
        Me.lblTitreCarte3.AutoSize = True
        Me.lblTitreCarte3.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreCarte3.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreCarte3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreCarte3.Location = New System.Drawing.Point(22, 202)
        Me.lblTitreCarte3.Name = "lblTitreCarte3"
        Me.lblTitreCarte3.Size = New System.Drawing.Size(82, 15)
        Me.lblTitreCarte3.TabIndex = 5
        Me.lblTitreCarte3.Text = "Badge spécial"
        '
        'grpProfil
        '
        Appearance6.BackColor = System.Drawing.Color.Transparent
        Me.grpProfil.Appearance = Appearance6
        Me.grpProfil.Controls.Add(Me.chkAntiTimeBack)
        Me.grpProfil.Controls.Add(Me.chkHoteProfilAcces3)
        Me.grpProfil.Controls.Add(Me.chkHoteProfilAcces1)
        Me.grpProfil.Controls.Add(Me.chkHoteProfilAcces2)
        Appearance33.ForeColor = System.Drawing.Color.Blue
        Appearance33.ForeColorDisabled = System.Drawing.Color.Blue
        Me.grpProfil.HeaderAppearance = Appearance33
        Me.grpProfil.Location = New System.Drawing.Point(17, 54)
        Me.grpProfil.Name = "grpProfil"
        Me.grpProfil.Size = New System.Drawing.Size(439, 126)
        Me.grpProfil.TabIndex = 7
        Me.grpProfil.Text = "Particularités"
        '
        'chkHoteProfilAcces3
        '
        Me.chkHoteProfilAcces3.BackColor = System.Drawing.Color.Transparent
        Me.chkHoteProfilAcces3.Location = New System.Drawing.Point(9, 77)
        Me.chkHoteProfilAcces3.Name = "chkHoteProfilAcces3"
        Me.chkHoteProfilAcces3.Size = New System.Drawing.Size(303, 18)
        Me.chkHoteProfilAcces3.TabIndex = 4
        Me.chkHoteProfilAcces3.Text = "Ne pas tenir compte des jours ouvrés"
        UltraToolTipInfo5.ToolTipText = "Le passage sera possible même pendant les jours non ouvrés."
        Me.ToolTip.SetUltraToolTip(Me.chkHoteProfilAcces3, UltraToolTipInfo5)
        '
        'chkHoteProfilAcces1
        '
        Me.chkHoteProfilAcces1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkHoteProfilAcces1.BackColor = System.Drawing.Color.Transparent
        Me.chkHoteProfilAcces1.Location = New System.Drawing.Point(9, 30)
        Me.chkHoteProfilAcces1.Name = "chkHoteProfilAcces1"
        Me.chkHoteProfilAcces1.Size = New System.Drawing.Size(425, 18)
        Me.chkHoteProfilAcces1.TabIndex = 2
        Me.chkHoteProfilAcces1.Text = "Carte passe pour les accès  (uniquement sur les lecteurs autorisés)"
        UltraToolTipInfo4.ToolTipText = "Le passage à un lecteur ne prendra pas en compte les éventuelles anomalies"
        Me.ToolTip.SetUltraToolTip(Me.chkHoteProfilAcces1, UltraToolTipInfo4)
        '
        'chkHoteProfilAcces2
        '
        Me.chkHoteProfilAcces2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkHoteProfilAcces2.BackColor = System.Drawing.Color.Transparent
        Me.chkHoteProfilAcces2.Location = New System.Drawing.Point(9, 53)
        Me.chkHoteProfilAcces2.Name = "chkHoteProfilAcces2"
        Me.chkHoteProfilAcces2.Size = New System.Drawing.Size(303, 18)
        Me.chkHoteProfilAcces2.TabIndex = 3
        Me.chkHoteProfilAcces2.Text = "Ne pas tenir compte des vacances scolaires"
        UltraToolTipInfo3.ToolTipText = "Le passage sera possible même pendant les vacances."
        Me.ToolTip.SetUltraToolTip(Me.chkHoteProfilAcces2, UltraToolTipInfo3)
        '
        'lnkPropagerProfil
        '
        Me.lnkPropagerProfil.Location = New System.Drawing.Point(247, 11)
        Me.lnkPropagerProfil.Name = "lnkPropagerProfil"
        Me.lnkPropagerProfil.Size = New System.Drawing.Size(82, 20)
        Me.lnkPropagerProfil.TabIndex = 1
        Me.lnkPropagerProfil.Text = "Propager"
        Me.lnkPropagerProfil.ToolTipText = "Diffuse ce profile vers une sélection d'individus."
        '
        'imgAccesProfil
        '
        Me.imgAccesProfil.BackColor = System.Drawing.Color.Transparent
        Me.imgAccesProfil.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgAccesProfil.Image = CType(resources.GetObject("imgAccesProfil.Image"), Object)
        Me.imgAccesProfil.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.imgAccesProfil.Location = New System.Drawing.Point(10, 3)
        Me.imgAccesProfil.Name = "imgAccesProfil"
        Me.imgAccesProfil.Size = New System.Drawing.Size(32, 32)
        Me.imgAccesProfil.TabIndex = 0
        '
        'lblTitreAccesProfil
        '
        Appearance29.BackColor = System.Drawing.Color.Transparent
        Appearance29.ForeColor = System.Drawing.Color.Navy
        Appearance29.ForeColorDisabled = System.Drawing.Color.Navy
        Me.lblTitreAccesProfil.Appearance = Appearance29
        Me.lblTitreAccesProfil.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreAccesProfil.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreAccesProfil.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreAccesProfil.Location = New System.Drawing.Point(50, 15)
        Me.lblTitreAccesProfil.Name = "lblTitreAccesProfil"
        Me.lblTitreAccesProfil.Size = New System.Drawing.Size(199, 18)
        Me.lblTitreAccesProfil.TabIndex = 0
        Me.lblTitreAccesProfil.Text = "Profil personnel des accès"
        '
        'BoutonsAccesConfiguration
        '
        Me.BoutonsAccesConfiguration.Ajout = False
        Me.BoutonsAccesConfiguration.AjoutEnabled = True
        Me.BoutonsAccesConfiguration.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsAccesConfiguration.Cancel = False
        Me.BoutonsAccesConfiguration.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoutonsAccesConfiguration.Location = New System.Drawing.Point(462, 56)
        Me.BoutonsAccesConfiguration.ModeEdit = VELRELIA.ControlsLook.ModeEdit.DETAIL
        Me.BoutonsAccesConfiguration.Modification = True
        Me.BoutonsAccesConfiguration.ModificationEnabled = True
        Me.BoutonsAccesConfiguration.Name = "BoutonsAccesConfiguration"
        Me.BoutonsAccesConfiguration.Size = New System.Drawing.Size(78, 82)
        Me.BoutonsAccesConfiguration.Suppression = False
        Me.BoutonsAccesConfiguration.SuppressionEnabled = True
        Me.BoutonsAccesConfiguration.TabIndex = 5
        Me.BoutonsAccesConfiguration.TextAjouter = "Ajouter"
        Me.BoutonsAccesConfiguration.TextAnnuler = "Annuler"
        Me.BoutonsAccesConfiguration.TextModifier = "Modifier"
        Me.BoutonsAccesConfiguration.TextSupprimer = "Supprimer"
        '
        'tabPageAccesHistorique
        '
        Me.tabPageAccesHistorique.Controls.Add(Me.cmdPrintHistoAcces)
        Me.tabPageAccesHistorique.Controls.Add(Me.chkAccesPassageRefuse)
        Me.tabPageAccesHistorique.Controls.Add(Me.grpPeriode)
        Me.tabPageAccesHistorique.Controls.Add(Me.imgAccesHistorique)
        Me.tabPageAccesHistorique.Controls.Add(Me.grdAccesHistorique)
        Me.tabPageAccesHistorique.Controls.Add(Me.chkAccesPassageValide)
        Me.tabPageAccesHistorique.Controls.Add(Me.lblTitreAccesHistorique)
        Me.tabPageAccesHistorique.Controls.Add(Me.BoutonsAccesHistorique)
        Me.tabPageAccesHistorique.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageAccesHistorique.Name = "tabPageAccesHistorique"
        Me.tabPageAccesHistorique.Size = New System.Drawing.Size(573, 485)
        '
        'cmdPrintHistoAcces
        '
        Me.cmdPrintHistoAcces.BackColor = System.Drawing.Color.Transparent
        Me.cmdPrintHistoAcces.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPrintHistoAcces.Location = New System.Drawing.Point(480, 220)
        Me.cmdPrintHistoAcces.Name = "cmdPrintHistoAcces"
        Me.cmdPrintHistoAcces.Size = New System.Drawing.Size(78, 33)
        Me.cmdPrintHistoAcces.TabIndex = 20
        '
        'chkAccesPassageRefuse
        '
        Me.chkAccesPassageRefuse.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkAccesPassageRefuse.BackColor = System.Drawing.Color.Transparent
        Me.chkAccesPassageRefuse.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkAccesPassageRefuse.Location = New System.Drawing.Point(244, 106)
        Me.chkAccesPassageRefuse.Name = "chkAccesPassageRefuse"
        Me.chkAccesPassageRefuse.Size = New System.Drawing.Size(229, 18)
        Me.chkAccesPassageRefuse.TabIndex = 3
        Me.chkAccesPassageRefuse.Text = "Afficher les tentatives de passage"
        UltraToolTipInfo8.ToolTipText = "Liste des tentatives de passage."
        Me.ToolTip.SetUltraToolTip(Me.chkAccesPassageRefuse, UltraToolTipInfo8)
        '
        'grpPeriode
        '
        Me.grpPeriode.BackColor = System.Drawing.Color.Transparent
        Me.grpPeriode.Controls.Add(Me.dtAccesHisto)
        Me.grpPeriode.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.grpPeriode.Location = New System.Drawing.Point(11, 38)
        Me.grpPeriode.Name = "grpPeriode"
        Me.grpPeriode.Size = New System.Drawing.Size(458, 61)
        Me.grpPeriode.TabIndex = 1
        Me.grpPeriode.TabStop = False
        Me.grpPeriode.Text = "Période"
        '
        'dtAccesHisto
        '
        Me.dtAccesHisto.BackColor = System.Drawing.Color.Transparent
        Me.dtAccesHisto.DateMin = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.dtAccesHisto.HeureVisible = False
        Me.dtAccesHisto.Location = New System.Drawing.Point(22, 22)
        Me.dtAccesHisto.MonthPeriode = False
        Me.dtAccesHisto.Name = "dtAccesHisto"
        Me.dtAccesHisto.Size = New System.Drawing.Size(399, 37)
        Me.dtAccesHisto.Style = VELRELIA.ControlsLook.TS_Periode.Disposition.Horizental
        Me.dtAccesHisto.TabIndex = 1
        '
        'imgAccesHistorique
        '
        Me.imgAccesHistorique.BackColor = System.Drawing.Color.Transparent
        Me.imgAccesHistorique.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgAccesHistorique.Image = CType(resources.GetObject("imgAccesHistorique.Image"), Object)
        Me.imgAccesHistorique.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.imgAccesHistorique.Location = New System.Drawing.Point(10, 3)
        Me.imgAccesHistorique.Name = "imgAccesHistorique"
        Me.imgAccesHistorique.Size = New System.Drawing.Size(32, 32)
        Me.imgAccesHistorique.TabIndex = 0
        '
        'grdAccesHistorique
        '
        Me.grdAccesHistorique.ActiveCell = Nothing
        Me.grdAccesHistorique.ActiveRow = Nothing
        Me.grdAccesHistorique.AfficheAjoutPanier = False
        Me.grdAccesHistorique.AfficheAucuneDonnee = False
        Me.grdAccesHistorique.AfficheExpand = True
        Me.grdAccesHistorique.AfficheExportExcel = True
        Me.grdAccesHistorique.AfficheExportMail = False
        Me.grdAccesHistorique.AfficheImprimer = False
        Me.grdAccesHistorique.AfficheLigneActive = False
        Me.grdAccesHistorique.AfficheNbLigne = True
        Me.grdAccesHistorique.AfficheNbSelect = False
        Me.grdAccesHistorique.AfficheRecherche = False
        Me.grdAccesHistorique.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdAccesHistorique.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdAccesHistorique.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdAccesHistorique.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdAccesHistorique.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdAccesHistorique.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdAccesHistorique.ColonneSelect = Nothing
        Me.grdAccesHistorique.ColToSearch = Nothing
        Me.grdAccesHistorique.ColumnsSortedByValue = CType(resources.GetObject("grdAccesHistorique.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdAccesHistorique.CreationFilter = Nothing
        Me.grdAccesHistorique.DataErrorCellAppearance = Appearance23
        Me.grdAccesHistorique.DataSource = Nothing
        Me.grdAccesHistorique.DefaultRowHeight = -1
        Me.grdAccesHistorique.ExpandDetail = True
        Me.grdAccesHistorique.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdAccesHistorique.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdAccesHistorique.LigneActive = 0
        Me.grdAccesHistorique.Location = New System.Drawing.Point(10, 127)
        Me.grdAccesHistorique.MarqueeText = ""
        Me.grdAccesHistorique.ModeEdit = VELRELIA.ControlsLook.ModeEdit.DETAIL
        Me.grdAccesHistorique.ModeExpand = VELRELIA.ControlsLook.ModeExpand.FICHE
        Me.grdAccesHistorique.Name = "grdAccesHistorique"
        Me.grdAccesHistorique.NbSelect = 0
        Me.grdAccesHistorique.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdAccesHistorique.RowSelectorWidth = 0
        Me.grdAccesHistorique.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdAccesHistorique.RowSpacingBefore = -1
        Me.grdAccesHistorique.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdAccesHistorique.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdAccesHistorique.Size = New System.Drawing.Size(456, 350)
        Me.grdAccesHistorique.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdAccesHistorique.TabIndex = 4
        Me.grdAccesHistorique.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdAccesHistorique.ToolTipText = ""
        Me.grdAccesHistorique.UnSelectRow = True
        Me.grdAccesHistorique.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'chkAccesPassageValide
        '
        Me.chkAccesPassageValide.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkAccesPassageValide.BackColor = System.Drawing.Color.Transparent
        Me.chkAccesPassageValide.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkAccesPassageValide.Checked = True
        Me.chkAccesPassageValide.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAccesPassageValide.Location = New System.Drawing.Point(13, 106)
        Me.chkAccesPassageValide.Name = "chkAccesPassageValide"
        Me.chkAccesPassageValide.Size = New System.Drawing.Size(224, 18)
        Me.chkAccesPassageValide.TabIndex = 2
        Me.chkAccesPassageValide.Text = "Afficher tous les passages valides"
        UltraToolTipInfo7.ToolTipText = "Liste des passages avec accès autorisé."
        Me.ToolTip.SetUltraToolTip(Me.chkAccesPassageValide, UltraToolTipInfo7)
        '
        'lblTitreAccesHistorique
        '
        Appearance34.BackColor = System.Drawing.Color.Transparent
        Appearance34.ForeColor = System.Drawing.Color.Navy
        Appearance34.ForeColorDisabled = System.Drawing.Color.Navy
        Me.lblTitreAccesHistorique.Appearance = Appearance34
        Me.lblTitreAccesHistorique.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreAccesHistorique.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreAccesHistorique.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreAccesHistorique.Location = New System.Drawing.Point(50, 15)
        Me.lblTitreAccesHistorique.Name = "lblTitreAccesHistorique"
        Me.lblTitreAccesHistorique.Size = New System.Drawing.Size(276, 21)
        Me.lblTitreAccesHistorique.TabIndex = 0
        Me.lblTitreAccesHistorique.Text = "Historique des passages"
        '
        'BoutonsAccesHistorique
        '
        Me.BoutonsAccesHistorique.Ajout = True
        Me.BoutonsAccesHistorique.AjoutEnabled = True
        Me.BoutonsAccesHistorique.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BoutonsAccesHistorique.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsAccesHistorique.Cancel = False
        Me.BoutonsAccesHistorique.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoutonsAccesHistorique.Location = New System.Drawing.Point(480, 120)
        Me.BoutonsAccesHistorique.ModeEdit = VELRELIA.ControlsLook.ModeEdit.DETAIL
        Me.BoutonsAccesHistorique.Modification = False
        Me.BoutonsAccesHistorique.ModificationEnabled = True
        Me.BoutonsAccesHistorique.Name = "BoutonsAccesHistorique"
        Me.BoutonsAccesHistorique.Size = New System.Drawing.Size(78, 64)
        Me.BoutonsAccesHistorique.Suppression = True
        Me.BoutonsAccesHistorique.SuppressionEnabled = True
        Me.BoutonsAccesHistorique.TabIndex = 5
        Me.BoutonsAccesHistorique.TextAjouter = "Ajouter"
        Me.BoutonsAccesHistorique.TextAnnuler = "Annuler"
        Me.BoutonsAccesHistorique.TextModifier = "Modifier"
        Me.BoutonsAccesHistorique.TextSupprimer = "Supprimer"
        '
        'tabPageAccesDroits
        '
        Me.tabPageAccesDroits.Controls.Add(Me.cmdGrille)
        Me.tabPageAccesDroits.Controls.Add(Me.cmdVisualiserRecap)
        Me.tabPageAccesDroits.Controls.Add(Me.cmdAccesPermis)
        Me.tabPageAccesDroits.Controls.Add(Me.grdGroupe)
        Me.tabPageAccesDroits.Controls.Add(Me.lblTitreGroupe)
        Me.tabPageAccesDroits.Controls.Add(Me.BoutonsGroupe)
        Me.tabPageAccesDroits.Controls.Add(Me.lnkPropagerLecteur)
        Me.tabPageAccesDroits.Controls.Add(Me.lblTitreRecapLecteur)
        Me.tabPageAccesDroits.Controls.Add(Me.lblNoteRecapLecteur)
        Me.tabPageAccesDroits.Controls.Add(Me.imgAccesDroit)
        Me.tabPageAccesDroits.Controls.Add(Me.grdAccesLecteur)
        Me.tabPageAccesDroits.Controls.Add(Me.UltraLabel1)
        Me.tabPageAccesDroits.Controls.Add(Me.lblTitreAccesLecteur)
        Me.tabPageAccesDroits.Controls.Add(Me.lblTitreAccesDroits)
        Me.tabPageAccesDroits.Controls.Add(Me.BoutonsAccesLecteur)
        Me.tabPageAccesDroits.Controls.Add(Me.grdRecapLecteur)
        Me.tabPageAccesDroits.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageAccesDroits.Name = "tabPageAccesDroits"
        Me.tabPageAccesDroits.Size = New System.Drawing.Size(573, 485)
        '
        'cmdGrille
        '
        Appearance7.Image = CType(resources.GetObject("Appearance5.Image"), Object)
        Me.cmdGrille.Appearance = Appearance7
        Me.cmdGrille.Location = New System.Drawing.Point(482, 411)
        Me.cmdGrille.Name = "cmdGrille"
        Me.cmdGrille.Size = New System.Drawing.Size(81, 26)
        Me.cmdGrille.TabIndex = 9
        Me.cmdGrille.Text = "Grille"
        '
        'cmdVisualiserRecap
        '
        Me.cmdVisualiserRecap.Location = New System.Drawing.Point(182, 54)
        Me.cmdVisualiserRecap.Name = "cmdVisualiserRecap"
        Me.cmdVisualiserRecap.Size = New System.Drawing.Size(81, 22)
        Me.cmdVisualiserRecap.TabIndex = 2
        Me.cmdVisualiserRecap.Text = "Visualiser"
        '
        'cmdAccesPermis
        '
        Appearance8.Image = CType(resources.GetObject("Appearance6.Image"), Object)
        Me.cmdAccesPermis.Appearance = Appearance8
        Me.cmdAccesPermis.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAccesPermis.Location = New System.Drawing.Point(482, 19)
        Me.cmdAccesPermis.Name = "cmdAccesPermis"
        Me.cmdAccesPermis.Size = New System.Drawing.Size(78, 28)
        Me.cmdAccesPermis.TabIndex = 1
        Me.cmdAccesPermis.Text = "l'accès est-il permis ?"
        '
        'grdGroupe
        '
        Me.grdGroupe.ActiveCell = Nothing
        Me.grdGroupe.ActiveRow = Nothing
        Me.grdGroupe.AfficheAjoutPanier = False
        Me.grdGroupe.AfficheAucuneDonnee = False
        Me.grdGroupe.AfficheExpand = False
        Me.grdGroupe.AfficheExportExcel = False
        Me.grdGroupe.AfficheExportMail = False
        Me.grdGroupe.AfficheImprimer = False
        Me.grdGroupe.AfficheLigneActive = False
        Me.grdGroupe.AfficheNbLigne = False
        Me.grdGroupe.AfficheNbSelect = False
        Me.grdGroupe.AfficheRecherche = False
        Me.grdGroupe.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdGroupe.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdGroupe.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        Me.grdGroupe.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdGroupe.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdGroupe.ColonneSelect = Nothing
        Me.grdGroupe.ColToSearch = Nothing
        Me.grdGroupe.ColumnsSortedByValue = CType(resources.GetObject("grdGroupe.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdGroupe.CreationFilter = Nothing
        Me.grdGroupe.DataErrorCellAppearance = Appearance26
        Me.grdGroupe.DataSource = Nothing
        Me.grdGroupe.DefaultRowHeight = -1
        Me.grdGroupe.ExpandDetail = True
        Me.grdGroupe.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdGroupe.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdGroupe.LigneActive = 0
        Me.grdGroupe.Location = New System.Drawing.Point(280, 92)
        Me.grdGroupe.MarqueeText = ""
        Me.grdGroupe.ModeEdit = VELRELIA.ControlsLook.ModeEdit.DETAIL
        Me.grdGroupe.ModeExpand = VELRELIA.ControlsLook.ModeExpand.FICHE
        Me.grdGroupe.Name = "grdGroupe"
        Me.grdGroupe.NbSelect = 0
        Me.grdGroupe.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdGroupe.RowSelectorWidth = 0
        Me.grdGroupe.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdGroupe.RowSpacingBefore = -1
        Me.grdGroupe.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdGroupe.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdGroupe.Size = New System.Drawing.Size(196, 161)
        Me.grdGroupe.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdGroupe.TabIndex = 5
        Me.grdGroupe.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdGroupe.ToolTipText = ""
        Me.grdGroupe.UnSelectRow = True
        Me.grdGroupe.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'lblTitreGroupe
        '
        Appearance31.BackColor = System.Drawing.Color.Transparent
        Appearance31.ForeColor = System.Drawing.Color.Black
        Appearance31.ForeColorDisabled = System.Drawing.Color.Black
        Me.lblTitreGroupe.Appearance = Appearance31
        Me.lblTitreGroupe.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGroupe.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblTitreGroupe.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGroupe.Location = New System.Drawing.Point(280, 74)
        Me.lblTitreGroupe.Name = "lblTitreGroupe"
        Me.lblTitreGroupe.Size = New System.Drawing.Size(179, 16)
        Me.lblTitreGroupe.TabIndex = 0
        Me.lblTitreGroupe.Text = "Groupes d'appartenance"
        '
        'BoutonsGroupe
        '
        Me.BoutonsGroupe.Ajout = False
        Me.BoutonsGroupe.AjoutEnabled = True
        Me.BoutonsGroupe.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsGroupe.Cancel = False
        Me.BoutonsGroupe.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.BoutonsGroupe.Location = New System.Drawing.Point(482, 85)
        Me.BoutonsGroupe.ModeEdit = VELRELIA.ControlsLook.ModeEdit.DETAIL
        Me.BoutonsGroupe.Modification = True
        Me.BoutonsGroupe.ModificationEnabled = True
        Me.BoutonsGroupe.Name = "BoutonsGroupe"
        Me.BoutonsGroupe.Size = New System.Drawing.Size(78, 105)
        Me.BoutonsGroupe.Suppression = False
        Me.BoutonsGroupe.SuppressionEnabled = True
        Me.BoutonsGroupe.TabIndex = 3
        Me.BoutonsGroupe.TextAjouter = "Ajouter"
        Me.BoutonsGroupe.TextAnnuler = "Annuler"
        Me.BoutonsGroupe.TextModifier = "Modifier"
        Me.BoutonsGroupe.TextSupprimer = "Supprimer"
        '
        'lnkPropagerLecteur
        '
        Me.lnkPropagerLecteur.Location = New System.Drawing.Point(403, 284)
        Me.lnkPropagerLecteur.Name = "lnkPropagerLecteur"
        Me.lnkPropagerLecteur.Size = New System.Drawing.Size(82, 20)
        Me.lnkPropagerLecteur.TabIndex = 6
        Me.lnkPropagerLecteur.Text = "Propager"
        Me.lnkPropagerLecteur.ToolTipText = "Diffuse les droits individuels."
        '
        'lblTitreRecapLecteur
        '
        Appearance32.BackColor = System.Drawing.Color.Transparent
        Appearance32.ForeColor = System.Drawing.Color.Black
        Appearance32.ForeColorDisabled = System.Drawing.Color.Black
        Me.lblTitreRecapLecteur.Appearance = Appearance32
        Me.lblTitreRecapLecteur.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreRecapLecteur.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblTitreRecapLecteur.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreRecapLecteur.Location = New System.Drawing.Point(10, 58)
        Me.lblTitreRecapLecteur.Name = "lblTitreRecapLecteur"
        Me.lblTitreRecapLecteur.Size = New System.Drawing.Size(178, 18)
        Me.lblTitreRecapLecteur.TabIndex = 0
        Me.lblTitreRecapLecteur.Text = "Récapitulatif des droits :"
        '
        'lblNoteRecapLecteur
        '
        Appearance30.BackColor = System.Drawing.Color.Transparent
        Appearance30.ForeColor = System.Drawing.Color.Black
        Appearance30.ForeColorDisabled = System.Drawing.Color.Black
        Me.lblNoteRecapLecteur.Appearance = Appearance30
        Me.lblNoteRecapLecteur.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblNoteRecapLecteur.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNoteRecapLecteur.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblNoteRecapLecteur.Location = New System.Drawing.Point(10, 75)
        Me.lblNoteRecapLecteur.Name = "lblNoteRecapLecteur"
        Me.lblNoteRecapLecteur.Size = New System.Drawing.Size(244, 15)
        Me.lblNoteRecapLecteur.TabIndex = 0
        Me.lblNoteRecapLecteur.Text = "Lecteurs + Groupes + Individuels"
        '
        'imgAccesDroit
        '
        Me.imgAccesDroit.BackColor = System.Drawing.Color.Transparent
        Me.imgAccesDroit.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgAccesDroit.Image = CType(resources.GetObject("imgAccesDroit.Image"), Object)
        Me.imgAccesDroit.Location = New System.Drawing.Point(10, 3)
        Me.imgAccesDroit.Name = "imgAccesDroit"
        Me.imgAccesDroit.Size = New System.Drawing.Size(32, 32)
        Me.imgAccesDroit.TabIndex = 0
        '
        'grdAccesLecteur
        '
        Me.grdAccesLecteur.ActiveCell = Nothing
        Me.grdAccesLecteur.ActiveRow = Nothing
        Me.grdAccesLecteur.AfficheAjoutPanier = False
        Me.grdAccesLecteur.AfficheAucuneDonnee = False
        Me.grdAccesLecteur.AfficheExpand = False
        Me.grdAccesLecteur.AfficheExportExcel = False
        Me.grdAccesLecteur.AfficheExportMail = False
        Me.grdAccesLecteur.AfficheImprimer = False
        Me.grdAccesLecteur.AfficheLigneActive = False
        Me.grdAccesLecteur.AfficheNbLigne = False
        Me.grdAccesLecteur.AfficheNbSelect = False
        Me.grdAccesLecteur.AfficheRecherche = False
        Me.grdAccesLecteur.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdAccesLecteur.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdAccesLecteur.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdAccesLecteur.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdAccesLecteur.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdAccesLecteur.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdAccesLecteur.ColonneSelect = Nothing
        Me.grdAccesLecteur.ColToSearch = Nothing
        Me.grdAccesLecteur.ColumnsSortedByValue = CType(resources.GetObject("grdAccesLecteur.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdAccesLecteur.CreationFilter = Nothing
        Me.grdAccesLecteur.DataErrorCellAppearance = Appearance24
        Me.grdAccesLecteur.DataSource = Nothing
        Me.grdAccesLecteur.DefaultRowHeight = -1
        Me.grdAccesLecteur.ExpandDetail = True
        Me.grdAccesLecteur.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdAccesLecteur.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdAccesLecteur.LigneActive = 0
        Me.grdAccesLecteur.Location = New System.Drawing.Point(10, 307)
        Me.grdAccesLecteur.MarqueeText = ""
        Me.grdAccesLecteur.ModeEdit = VELRELIA.ControlsLook.ModeEdit.DETAIL
        Me.grdAccesLecteur.ModeExpand = VELRELIA.ControlsLook.ModeExpand.FICHE
        Me.grdAccesLecteur.Name = "grdAccesLecteur"
        Me.grdAccesLecteur.NbSelect = 0
        Me.grdAccesLecteur.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdAccesLecteur.RowSelectorWidth = 0
        Me.grdAccesLecteur.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdAccesLecteur.RowSpacingBefore = -1
        Me.grdAccesLecteur.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdAccesLecteur.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdAccesLecteur.Size = New System.Drawing.Size(466, 166)
        Me.grdAccesLecteur.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdAccesLecteur.TabIndex = 7
        Me.grdAccesLecteur.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdAccesLecteur.ToolTipText = ""
        Me.grdAccesLecteur.UnSelectRow = True
        Me.grdAccesLecteur.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'UltraLabel1
        '
        Appearance25.BackColor = System.Drawing.Color.Transparent
        Appearance25.ForeColor = System.Drawing.Color.Black
        Appearance25.ForeColorDisabled = System.Drawing.Color.Black
        Me.UltraLabel1.Appearance = Appearance25
        Me.UltraLabel1.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel1.Location = New System.Drawing.Point(130, 288)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(222, 15)
        Me.UltraLabel1.TabIndex = 0
        Me.UltraLabel1.Text = "(en plus des droits des groupes ci-dessus)"
        '
        'lblTitreAccesLecteur
        '
        Appearance2.BackColor = System.Drawing.Color.Transparent
        Appearance2.ForeColor = System.Drawing.Color.Black
        Appearance2.ForeColorDisabled = System.Drawing.Color.Black
        Me.lblTitreAccesLecteur.Appearance = Appearance2
        Me.lblTitreAccesLecteur.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreAccesLecteur.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreAccesLecteur.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreAccesLecteur.Location = New System.Drawing.Point(10, 288)
        Me.lblTitreAccesLecteur.Name = "lblTitreAccesLecteur"
        Me.lblTitreAccesLecteur.Size = New System.Drawing.Size(136, 16)
        Me.lblTitreAccesLecteur.TabIndex = 0
        Me.lblTitreAccesLecteur.Text = "Droits individuels"
        '
        'lblTitreAccesDroits
        '
        Appearance1.BackColor = System.Drawing.Color.Transparent
        Appearance1.ForeColor = System.Drawing.Color.Navy
        Appearance1.ForeColorDisabled = System.Drawing.Color.Navy
        Me.lblTitreAccesDroits.Appearance = Appearance1
        Me.lblTitreAccesDroits.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreAccesDroits.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreAccesDroits.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreAccesDroits.Location = New System.Drawing.Point(51, 15)
        Me.lblTitreAccesDroits.Name = "lblTitreAccesDroits"
        Me.lblTitreAccesDroits.Size = New System.Drawing.Size(264, 18)
        Me.lblTitreAccesDroits.TabIndex = 0
        Me.lblTitreAccesDroits.Text = "Droits d'accès"
        '
        'BoutonsAccesLecteur
        '
        Me.BoutonsAccesLecteur.Ajout = False
        Me.BoutonsAccesLecteur.AjoutEnabled = True
        Me.BoutonsAccesLecteur.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BoutonsAccesLecteur.BackColor = System.Drawing.Color.Transparent
        Me.BoutonsAccesLecteur.Cancel = False
        Me.BoutonsAccesLecteur.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoutonsAccesLecteur.Location = New System.Drawing.Point(482, 299)
        Me.BoutonsAccesLecteur.ModeEdit = VELRELIA.ControlsLook.ModeEdit.DETAIL
        Me.BoutonsAccesLecteur.Modification = True
        Me.BoutonsAccesLecteur.ModificationEnabled = True
        Me.BoutonsAccesLecteur.Name = "BoutonsAccesLecteur"
        Me.BoutonsAccesLecteur.Size = New System.Drawing.Size(78, 106)
        Me.BoutonsAccesLecteur.Suppression = False
        Me.BoutonsAccesLecteur.SuppressionEnabled = True
        Me.BoutonsAccesLecteur.TabIndex = 8
        Me.BoutonsAccesLecteur.TextAjouter = "Ajouter"
        Me.BoutonsAccesLecteur.TextAnnuler = "Annuler"
        Me.BoutonsAccesLecteur.TextModifier = "Modifier"
        Me.BoutonsAccesLecteur.TextSupprimer = "Supprimer"
        '
        'grdRecapLecteur
        '
        Me.grdRecapLecteur.ActiveCell = Nothing
        Me.grdRecapLecteur.ActiveRow = Nothing
        Me.grdRecapLecteur.AfficheAjoutPanier = False
        Me.grdRecapLecteur.AfficheAucuneDonnee = False
        Me.grdRecapLecteur.AfficheExpand = False
        Me.grdRecapLecteur.AfficheExportExcel = False
        Me.grdRecapLecteur.AfficheExportMail = False
        Me.grdRecapLecteur.AfficheImprimer = False
        Me.grdRecapLecteur.AfficheLigneActive = False
        Me.grdRecapLecteur.AfficheNbLigne = False
        Me.grdRecapLecteur.AfficheNbSelect = False
        Me.grdRecapLecteur.AfficheRecherche = False
        Me.grdRecapLecteur.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdRecapLecteur.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdRecapLecteur.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdRecapLecteur.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        Me.grdRecapLecteur.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdRecapLecteur.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdRecapLecteur.ColonneSelect = Nothing
        Me.grdRecapLecteur.ColToSearch = Nothing
        Me.grdRecapLecteur.ColumnsSortedByValue = CType(resources.GetObject("grdRecapLecteur.ColumnsSortedByValue"), System.Collections.ArrayList)
        Me.grdRecapLecteur.CreationFilter = Nothing
        Me.grdRecapLecteur.DataErrorCellAppearance = Appearance9
        Me.grdRecapLecteur.DataSource = Nothing
        Me.grdRecapLecteur.DefaultRowHeight = -1
        Me.grdRecapLecteur.ExpandDetail = True
        Me.grdRecapLecteur.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdRecapLecteur.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdRecapLecteur.LigneActive = 0
        Me.grdRecapLecteur.Location = New System.Drawing.Point(10, 92)
        Me.grdRecapLecteur.MarqueeText = ""
        Me.grdRecapLecteur.ModeEdit = VELRELIA.ControlsLook.ModeEdit.DETAIL
        Me.grdRecapLecteur.ModeExpand = VELRELIA.ControlsLook.ModeExpand.FICHE
        Me.grdRecapLecteur.Name = "grdRecapLecteur"
        Me.grdRecapLecteur.NbSelect = 0
        Me.grdRecapLecteur.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdRecapLecteur.RowSelectorWidth = 0
        Me.grdRecapLecteur.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdRecapLecteur.RowSpacingBefore = -1
        Me.grdRecapLecteur.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
        Me.grdRecapLecteur.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdRecapLecteur.Size = New System.Drawing.Size(253, 161)
        Me.grdRecapLecteur.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.grdRecapLecteur.TabIndex = 4
        Me.grdRecapLecteur.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdRecapLecteur.ToolTipText = ""
        Me.grdRecapLecteur.UnSelectRow = True
        Me.grdRecapLecteur.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'tabAcces
        '
        Appearance5.BackColor = System.Drawing.Color.BlanchedAlmond
        Appearance5.BackColor2 = System.Drawing.Color.LightSalmon
        Appearance5.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Me.tabAcces.ActiveTabAppearance = Appearance5
        Appearance28.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Appearance28.BorderColor = System.Drawing.Color.Silver
        Me.tabAcces.Appearance = Appearance28
        Appearance27.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance27.BackGradientStyle = Infragistics.Win.GradientStyle.None
        Me.tabAcces.ClientAreaAppearance = Appearance27
        Me.tabAcces.Controls.Add(Me.tabSharedPageAcces)
        Me.tabAcces.Controls.Add(Me.tabPageAccesDroits)
        Me.tabAcces.Controls.Add(Me.tabPageAccesHistorique)
        Me.tabAcces.Controls.Add(Me.tabPageAccesConfiguration)
        Me.tabAcces.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabAcces.InterTabSpacing = New Infragistics.Win.DefaultableInteger(-8)
        Me.tabAcces.Location = New System.Drawing.Point(1, 45)
        Me.tabAcces.MinTabWidth = 95
        Me.tabAcces.Name = "tabAcces"
        Me.tabAcces.SharedControlsPage = Me.tabSharedPageAcces
        Me.tabAcces.ShowTabListButton = Infragistics.Win.DefaultableBoolean.[False]
        Me.tabAcces.Size = New System.Drawing.Size(577, 508)
        Appearance10.BackColor = System.Drawing.Color.WhiteSmoke
        Me.tabAcces.TabHeaderAreaAppearance = Appearance10
        Me.tabAcces.TabIndex = 1
        Tab3.Key = "Configuration"
        Tab3.TabPage = Me.tabPageAccesConfiguration
        Tab3.Text = "Profil"
        Tab3.ToolTipText = "Profil de configuration pour les Accès"
        Tab1.Key = "Historique"
        Tab1.TabPage = Me.tabPageAccesHistorique
        Tab1.Text = "Historique"
        Tab1.ToolTipText = "Historique des Accès"
        Tab2.Key = "Droits"
        Tab2.TabPage = Me.tabPageAccesDroits
        Tab2.Text = "Droits"
        Tab2.ToolTipText = "Configuration des droits d'Accès"
        Me.tabAcces.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {Tab3, Tab1, Tab2})
        Me.tabAcces.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.tabAcces.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Office2003
        '
        'tabSharedPageAcces
        '
        Me.tabSharedPageAcces.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabSharedPageAcces.Name = "tabSharedPageAcces"
        Me.tabSharedPageAcces.Size = New System.Drawing.Size(573, 485)
        '
        'imgAcces
        '
        Me.imgAcces.BackColor = System.Drawing.Color.Transparent
        Me.imgAcces.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgAcces.Image = CType(resources.GetObject("imgAcces.Image"), Object)
        Me.imgAcces.Location = New System.Drawing.Point(20, 5)
        Me.imgAcces.Name = "imgAcces"
        Me.imgAcces.Size = New System.Drawing.Size(32, 32)
        Me.imgAcces.TabIndex = 0
        '
        'lblTitreAcces
        '
        Appearance4.BackColor = System.Drawing.Color.Transparent
        Appearance4.ForeColor = System.Drawing.Color.MediumBlue
        Appearance4.ForeColorDisabled = System.Drawing.Color.MediumBlue
        Me.lblTitreAcces.Appearance = Appearance4
        Me.lblTitreAcces.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreAcces.Font = New System.Drawing.Font("Trebuchet MS", 12.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreAcces.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreAcces.Location = New System.Drawing.Point(70, 10)
        Me.lblTitreAcces.Name = "lblTitreAcces"
        Me.lblTitreAcces.Size = New System.Drawing.Size(102, 21)
        Me.lblTitreAcces.TabIndex = 0
        Me.lblTitreAcces.Text = "Accès"
        '
        'ToolTip
        '
        Me.ToolTip.AutoPopDelay = 20000
        Me.ToolTip.ContainingControl = Me
        Me.ToolTip.InitialDelay = 200
        '
        'chkAntiTimeBack
        '
        Me.chkAntiTimeBack.BackColor = System.Drawing.Color.Transparent
        Me.chkAntiTimeBack.Checked = True
        Me.chkAntiTimeBack.Location = New System.Drawing.Point(9, 101)
        Me.chkAntiTimeBack.Name = "chkAntiTimeBack"
        Me.chkAntiTimeBack.Size = New System.Drawing.Size(303, 18)
        Me.chkAntiTimeBack.TabIndex = 4
        Me.chkAntiTimeBack.Text = "Désactiver l'AntiTimeBack"
        '
        'TS_HoteAcces
        '
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Controls.Add(Me.tabAcces)
        Me.Controls.Add(Me.imgAcces)
        Me.Controls.Add(Me.lblTitreAcces)
        Me.Name = "TS_HoteAcces"
        Me.Size = New System.Drawing.Size(585, 550)
        Me.tabPageAccesConfiguration.ResumeLayout(False)
        Me.tabPageAccesConfiguration.PerformLayout()
        CType(Me.txtCarte3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpProfil, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpProfil.ResumeLayout(False)
        Me.tabPageAccesHistorique.ResumeLayout(False)
        Me.grpPeriode.ResumeLayout(False)
        Me.tabPageAccesDroits.ResumeLayout(False)
        CType(Me.tabAcces, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabAcces.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
