Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports VELRELIA.Forms
Imports VELRELIA.ControlsLook

Partial Class frmEtab
  Inherits VELRELIA.Forms.FormTS

  'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
  'Elle peut 'être modifiée à l'aide du Concepteur Windows Form.  
  'Ne la modifiez pas à l'aide de l'éditeur de code.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container
    Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
    Me.tabPageEtab = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Me.lblTitreGrpLogo = New System.Windows.Forms.Label
    Me.grpLogo = New Infragistics.Win.Misc.UltraGroupBox
    Me.btnLogoEnlever = New System.Windows.Forms.Button
    Me.btnLogo = New System.Windows.Forms.Button
    Me.imgLogo = New System.Windows.Forms.PictureBox
    Me.lblTitreAffichage = New System.Windows.Forms.Label
    Me.grpAffichage = New Infragistics.Win.Misc.UltraGroupBox
    Me.lblTitreEtabInfos_Couleur = New Infragistics.Win.Misc.UltraLabel
    Me.txtEtabInfos_Couleur = New Infragistics.Win.UltraWinEditors.UltraTextEditor
    Me.cboEtabInfos_Couleur = New Infragistics.Win.UltraWinEditors.UltraColorPicker
    Me.lblTitreAdministratif = New System.Windows.Forms.Label
    Me.lblTitreFonctions = New System.Windows.Forms.Label
    Me.lblTitreCoordonnees = New System.Windows.Forms.Label
    Me.xgrpAutreInfo = New Infragistics.Win.Misc.UltraExpandableGroupBox
    Me.UltraExpandableGroupBoxPanel1 = New Infragistics.Win.Misc.UltraExpandableGroupBoxPanel
    Me.pnlAutreInfo = New System.Windows.Forms.Panel
    Me.lblTitreApe = New Infragistics.Win.Misc.UltraLabel
    Me.txtApe = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Me.txtSiret = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Me.lblTitreSiret = New Infragistics.Win.Misc.UltraLabel
    Me.grpAdministratif = New Infragistics.Win.Misc.UltraGroupBox
    Me.lblTitreAcademie = New Infragistics.Win.Misc.UltraLabel
    Me.txtAcademie = New Infragistics.Win.UltraWinEditors.UltraTextEditor
    Me.txtZone = New Infragistics.Win.UltraWinEditors.UltraTextEditor
    Me.lblTitreDepartement = New Infragistics.Win.Misc.UltraLabel
    Me.txtDepartement = New Infragistics.Win.UltraWinEditors.UltraTextEditor
    Me.lblTitreZone = New Infragistics.Win.Misc.UltraLabel
    Me.lblTitreCode2p5 = New Infragistics.Win.Misc.UltraLabel
    Me.lblTitreNumEtab = New Infragistics.Win.Misc.UltraLabel
    Me.txtNumEtab = New Infragistics.Win.UltraWinEditors.UltraTextEditor
    Me.txtCode2p5 = New Infragistics.Win.UltraWinEditors.UltraTextEditor
    Me.grpFonction = New Infragistics.Win.Misc.UltraGroupBox
    Me.txtNomGestion = New Infragistics.Win.UltraWinEditors.UltraTextEditor
    Me.txtFctDirection = New Infragistics.Win.UltraWinEditors.UltraTextEditor
    Me.lblTitreFctDirection = New Infragistics.Win.Misc.UltraLabel
    Me.lblTitreNomGestion = New Infragistics.Win.Misc.UltraLabel
    Me.lblTitreNomAutre = New Infragistics.Win.Misc.UltraLabel
    Me.lblTitreFctGestion = New Infragistics.Win.Misc.UltraLabel
    Me.lblTitreFctAutre = New Infragistics.Win.Misc.UltraLabel
    Me.txtNomDirection = New Infragistics.Win.UltraWinEditors.UltraTextEditor
    Me.txtFctGestion = New Infragistics.Win.UltraWinEditors.UltraTextEditor
    Me.txtFctAutre = New Infragistics.Win.UltraWinEditors.UltraTextEditor
    Me.txtNomAutre = New Infragistics.Win.UltraWinEditors.UltraTextEditor
    Me.lblTitreNomDirection = New Infragistics.Win.Misc.UltraLabel
    Me.grpCoordonnee = New Infragistics.Win.Misc.UltraGroupBox
    Me.txtWeb = New Infragistics.Win.UltraWinEditors.UltraTextEditor
    Me.lblTitreWeb = New Infragistics.Win.Misc.UltraLabel
    Me.txtCodePays = New Infragistics.Win.UltraWinEditors.UltraTextEditor
    Me.lblTitreCodePays = New Infragistics.Win.Misc.UltraLabel
    Me.txtNom = New Infragistics.Win.UltraWinEditors.UltraTextEditor
    Me.lblTitreFax = New Infragistics.Win.Misc.UltraLabel
    Me.txtCp = New Infragistics.Win.UltraWinEditors.UltraTextEditor
    Me.txtAdr1 = New Infragistics.Win.UltraWinEditors.UltraTextEditor
    Me.txtTel = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Me.lblTitreTel = New Infragistics.Win.Misc.UltraLabel
    Me.lblTitreNom = New Infragistics.Win.Misc.UltraLabel
    Me.txtMail = New Infragistics.Win.UltraWinEditors.UltraTextEditor
    Me.lblTitreAdr = New Infragistics.Win.Misc.UltraLabel
    Me.lblTitreNote = New Infragistics.Win.Misc.UltraLabel
    Me.txtAdr2 = New Infragistics.Win.UltraWinEditors.UltraTextEditor
    Me.lblTitreMail = New Infragistics.Win.Misc.UltraLabel
    Me.lblTitreCpVille = New Infragistics.Win.Misc.UltraLabel
    Me.txtNote = New Infragistics.Win.UltraWinEditors.UltraTextEditor
    Me.txtFax = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Me.txtVille = New Infragistics.Win.UltraWinEditors.UltraTextEditor
    Me.cmdIdem = New Infragistics.Win.Misc.UltraButton
    Me.tabPageConfig = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Me.lblTitreCarte = New System.Windows.Forms.Label
    Me.lblTitreJoursOuvres = New System.Windows.Forms.Label
    Me.lblTitreAutreInfo = New System.Windows.Forms.Label
    Me.pnlConfig = New System.Windows.Forms.Panel
    Me.optPorteOuverte = New Infragistics.Win.UltraWinEditors.UltraOptionSet
    Me.cptEtabConfig_Nb_Jours_Archive = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Me.grpCarte = New Infragistics.Win.Misc.UltraGroupBox
    Me.chkEtabConfig_Codage_Multi = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Me.chkEtabConfig_Carte2_Use = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Me.lblTitreEtabConfig_Codage = New Infragistics.Win.Misc.UltraLabel
    Me.cboEtabConfig_Codage = New Infragistics.Win.UltraWinEditors.UltraComboEditor
    Me.grdCarteMulti = New VELRELIA.ControlsLook.TS_Grid
    Me.BoutonsCarteMulti = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Me.lblTitreEtabConfig_Nb_Jours_Archive = New Infragistics.Win.Misc.UltraLabel
    Me.lblTitrePorteOuverte = New Infragistics.Win.Misc.UltraLabel
    Me.grpAcces = New Infragistics.Win.Misc.UltraGroupBox
    Me.chkEtabConfig_Save_Tentative = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Me.chkEtabConfig_Look_Vacances = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Me.grpJOuvres = New Infragistics.Win.Misc.UltraGroupBox
    Me.chkEtabConfigJOuvresDim = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Me.chkEtabConfigJOuvresSam = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Me.chkEtabConfigJOuvresVen = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Me.chkEtabConfigJOuvresJeu = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Me.chkEtabConfigJOuvresMer = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Me.chkEtabConfigJOuvresMar = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Me.chkEtabConfigJOuvresLun = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Me.tabPageBancaire = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Me.grpIdentiteBancaireSepa = New System.Windows.Forms.GroupBox
    Me.UltraLabel10 = New Infragistics.Win.Misc.UltraLabel
    Me.grpIdentiteBancaireEtabTeneurCompte = New System.Windows.Forms.GroupBox
    Me.UltraLabel7 = New Infragistics.Win.Misc.UltraLabel
    Me.pnlIdentiteBancaireEtabTeneurCompte = New System.Windows.Forms.Panel
    Me.cboEtabTeneurCompte = New Infragistics.Win.UltraWinEditors.UltraComboEditor
    Me.txtEtabTeneurCompteIban = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Me.txtEtabTeneurCompteCodique = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Me.UltraLabel8 = New Infragistics.Win.Misc.UltraLabel
    Me.UltraLabel9 = New Infragistics.Win.Misc.UltraLabel
    Me.UltraLabel6 = New Infragistics.Win.Misc.UltraLabel
    Me.pnlIdentiteBancaireSepa = New System.Windows.Forms.Panel
    Me.cboTypeCompte = New Infragistics.Win.UltraWinEditors.UltraComboEditor
    Me.txtIcs = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Me.txtIban = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Me.txtBic = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Me.lblTitreIban = New Infragistics.Win.Misc.UltraLabel
    Me.lblTitreBic = New Infragistics.Win.Misc.UltraLabel
    Me.pnlIdentiteBancaire = New System.Windows.Forms.Panel
    Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel
    Me.txtBdfGuichet = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Me.txtBdfRemet = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Me.txtNumNne = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Me.txtNumTresor = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Me.txtNomRemet = New Infragistics.Win.UltraWinEditors.UltraTextEditor
    Me.txtComptable = New Infragistics.Win.UltraWinEditors.UltraTextEditor
    Me.txtLibTresor = New Infragistics.Win.UltraWinEditors.UltraTextEditor
    Me.txtOrdonat = New Infragistics.Win.UltraWinEditors.UltraTextEditor
    Me.txtMaxPrelevement = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Me.lblTitreNumNne = New Infragistics.Win.Misc.UltraLabel
    Me.lblTitreBdfRemet = New Infragistics.Win.Misc.UltraLabel
    Me.lblTitreBdfGuichet = New Infragistics.Win.Misc.UltraLabel
    Me.lblTitreNumTresor = New Infragistics.Win.Misc.UltraLabel
    Me.lblTitreLibTresor = New Infragistics.Win.Misc.UltraLabel
    Me.lblTitreNomRemet = New Infragistics.Win.Misc.UltraLabel
    Me.lblTitreOrdonat = New Infragistics.Win.Misc.UltraLabel
    Me.lblTitreComptable = New Infragistics.Win.Misc.UltraLabel
    Me.lblTitreBancaire = New Infragistics.Win.Misc.UltraLabel
    Me.imgBanque = New Infragistics.Win.UltraWinEditors.UltraPictureBox
    Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel
    Me.lblTitre = New Infragistics.Win.Misc.UltraLabel
    Me.BoutonsEtab = New VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Me.cmdImprimer = New VELRELIA.ControlsLook.TS_BoutonPrint
    Me.cboEtab = New VELRELIA.ControlsLook.TS_ComboEtab
    Me.tabEtab = New Infragistics.Win.UltraWinTabControl.UltraTabControl
    Me.UltraTabSharedControlsPage2 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Me.UltraTabSharedControlsPage4 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
    Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel
    Me.chkEncaissElretraCreancePlusAncienne = New System.Windows.Forms.CheckBox
    Me.pnlForm.SuspendLayout()
    Me.tabPageEtab.SuspendLayout()
    CType(Me.grpLogo, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.grpLogo.SuspendLayout()
    CType(Me.imgLogo, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.grpAffichage, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.grpAffichage.SuspendLayout()
    CType(Me.txtEtabInfos_Couleur, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.cboEtabInfos_Couleur, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.xgrpAutreInfo, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.xgrpAutreInfo.SuspendLayout()
    Me.UltraExpandableGroupBoxPanel1.SuspendLayout()
    Me.pnlAutreInfo.SuspendLayout()
    CType(Me.grpAdministratif, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.grpAdministratif.SuspendLayout()
    CType(Me.txtAcademie, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txtZone, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txtDepartement, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txtNumEtab, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txtCode2p5, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.grpFonction, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.grpFonction.SuspendLayout()
    CType(Me.txtNomGestion, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txtFctDirection, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txtNomDirection, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txtFctGestion, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txtFctAutre, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txtNomAutre, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.grpCoordonnee, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.grpCoordonnee.SuspendLayout()
    CType(Me.txtWeb, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txtCodePays, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txtNom, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txtCp, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txtAdr1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txtMail, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txtAdr2, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txtNote, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txtVille, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.tabPageConfig.SuspendLayout()
    Me.pnlConfig.SuspendLayout()
    CType(Me.optPorteOuverte, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.cptEtabConfig_Nb_Jours_Archive, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.grpCarte, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.grpCarte.SuspendLayout()
    CType(Me.cboEtabConfig_Codage, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.grpAcces, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.grpAcces.SuspendLayout()
    CType(Me.grpJOuvres, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.grpJOuvres.SuspendLayout()
    Me.tabPageBancaire.SuspendLayout()
    Me.grpIdentiteBancaireSepa.SuspendLayout()
    Me.grpIdentiteBancaireEtabTeneurCompte.SuspendLayout()
    Me.pnlIdentiteBancaireEtabTeneurCompte.SuspendLayout()
    CType(Me.cboEtabTeneurCompte, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.pnlIdentiteBancaireSepa.SuspendLayout()
    CType(Me.cboTypeCompte, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.pnlIdentiteBancaire.SuspendLayout()
    CType(Me.txtNomRemet, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txtComptable, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txtLibTresor, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txtOrdonat, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.tabEtab, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.tabEtab.SuspendLayout()
    Me.SuspendLayout()
    '
    'pnlForm
    '
    Me.pnlForm.Controls.Add(Me.cboEtab)
    Me.pnlForm.Controls.Add(Me.lblTitre)
    Me.pnlForm.Controls.Add(Me.cmdImprimer)
    Me.pnlForm.Controls.Add(Me.BoutonsEtab)
    Me.pnlForm.Controls.Add(Me.tabEtab)
    Me.pnlForm.Size = New System.Drawing.Size(792, 571)
    Me.pnlForm.TabIndex = 0
    Me.pnlForm.Controls.SetChildIndex(Me.tabEtab, 0)
    Me.pnlForm.Controls.SetChildIndex(Me.BoutonsEtab, 0)
    Me.pnlForm.Controls.SetChildIndex(Me.cmdImprimer, 0)
    Me.pnlForm.Controls.SetChildIndex(Me.lblTitre, 0)
    Me.pnlForm.Controls.SetChildIndex(Me.cboEtab, 0)
    '
    'tabPageEtab
    '
    Me.tabPageEtab.Controls.Add(Me.lblTitreGrpLogo)
    Me.tabPageEtab.Controls.Add(Me.grpLogo)
    Me.tabPageEtab.Controls.Add(Me.lblTitreAffichage)
    Me.tabPageEtab.Controls.Add(Me.grpAffichage)
    Me.tabPageEtab.Controls.Add(Me.lblTitreAdministratif)
    Me.tabPageEtab.Controls.Add(Me.lblTitreFonctions)
    Me.tabPageEtab.Controls.Add(Me.lblTitreCoordonnees)
    Me.tabPageEtab.Controls.Add(Me.xgrpAutreInfo)
    Me.tabPageEtab.Controls.Add(Me.grpAdministratif)
    Me.tabPageEtab.Controls.Add(Me.grpFonction)
    Me.tabPageEtab.Controls.Add(Me.grpCoordonnee)
    Me.tabPageEtab.Location = New System.Drawing.Point(-10000, -10000)
    Me.tabPageEtab.Name = "tabPageEtab"
    Me.tabPageEtab.Size = New System.Drawing.Size(665, 479)
    '
    'lblTitreGrpLogo
    '
    Me.lblTitreGrpLogo.AutoSize = True
    Me.lblTitreGrpLogo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.lblTitreGrpLogo.Location = New System.Drawing.Point(339, 357)
    Me.lblTitreGrpLogo.Name = "lblTitreGrpLogo"
    Me.lblTitreGrpLogo.Size = New System.Drawing.Size(255, 13)
    Me.lblTitreGrpLogo.TabIndex = 47
    Me.lblTitreGrpLogo.Text = "Logo sur les éditions destinées aux familles"
    '
    'grpLogo
    '
    Me.grpLogo.BackColorInternal = System.Drawing.Color.Transparent
    Me.grpLogo.Controls.Add(Me.btnLogoEnlever)
    Me.grpLogo.Controls.Add(Me.btnLogo)
    Me.grpLogo.Controls.Add(Me.imgLogo)
    Me.grpLogo.Enabled = False
    Me.grpLogo.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.grpLogo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.grpLogo.Location = New System.Drawing.Point(326, 363)
    Me.grpLogo.Name = "grpLogo"
    Me.grpLogo.Size = New System.Drawing.Size(323, 99)
    Me.grpLogo.TabIndex = 48
    '
    'btnLogoEnlever
    '
    Me.btnLogoEnlever.ForeColor = System.Drawing.Color.Black
    Me.btnLogoEnlever.Location = New System.Drawing.Point(237, 64)
    Me.btnLogoEnlever.Name = "btnLogoEnlever"
    Me.btnLogoEnlever.Size = New System.Drawing.Size(75, 24)
    Me.btnLogoEnlever.TabIndex = 49
    Me.btnLogoEnlever.Text = "Enlever"
    Me.btnLogoEnlever.UseVisualStyleBackColor = True
    '
    'btnLogo
    '
    Me.btnLogo.ForeColor = System.Drawing.Color.Black
    Me.btnLogo.Location = New System.Drawing.Point(237, 16)
    Me.btnLogo.Name = "btnLogo"
    Me.btnLogo.Size = New System.Drawing.Size(75, 38)
    Me.btnLogo.TabIndex = 48
    Me.btnLogo.Text = "Choisir une image"
    Me.btnLogo.UseVisualStyleBackColor = True
    '
    'imgLogo
    '
    Me.imgLogo.BackColor = System.Drawing.Color.Transparent
    Me.imgLogo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.imgLogo.Location = New System.Drawing.Point(16, 17)
    Me.imgLogo.Name = "imgLogo"
    Me.imgLogo.Size = New System.Drawing.Size(210, 70)
    Me.imgLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
    Me.imgLogo.TabIndex = 46
    Me.imgLogo.TabStop = False
    '
    'lblTitreAffichage
    '
    Me.lblTitreAffichage.AutoSize = True
    Me.lblTitreAffichage.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.lblTitreAffichage.Location = New System.Drawing.Point(28, 409)
    Me.lblTitreAffichage.Name = "lblTitreAffichage"
    Me.lblTitreAffichage.Size = New System.Drawing.Size(60, 13)
    Me.lblTitreAffichage.TabIndex = 13
    Me.lblTitreAffichage.Text = "Affichage"
    '
    'grpAffichage
    '
    Me.grpAffichage.BackColorInternal = System.Drawing.Color.Transparent
    Me.grpAffichage.Controls.Add(Me.lblTitreEtabInfos_Couleur)
    Me.grpAffichage.Controls.Add(Me.txtEtabInfos_Couleur)
    Me.grpAffichage.Controls.Add(Me.cboEtabInfos_Couleur)
    Me.grpAffichage.Enabled = False
    Me.grpAffichage.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.grpAffichage.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.grpAffichage.Location = New System.Drawing.Point(15, 415)
    Me.grpAffichage.Name = "grpAffichage"
    Me.grpAffichage.Size = New System.Drawing.Size(294, 47)
    Me.grpAffichage.TabIndex = 14
    '
    'lblTitreEtabInfos_Couleur
    '
    Appearance35.ForeColorDisabled = System.Drawing.Color.Black
    Me.lblTitreEtabInfos_Couleur.Appearance = Appearance35
    Me.lblTitreEtabInfos_Couleur.BackColorInternal = System.Drawing.Color.Transparent
    Me.lblTitreEtabInfos_Couleur.Font = New System.Drawing.Font("Verdana", 8.25!)
    Me.lblTitreEtabInfos_Couleur.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblTitreEtabInfos_Couleur.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.lblTitreEtabInfos_Couleur.Location = New System.Drawing.Point(18, 17)
    Me.lblTitreEtabInfos_Couleur.Name = "lblTitreEtabInfos_Couleur"
    Me.lblTitreEtabInfos_Couleur.Size = New System.Drawing.Size(129, 18)
    Me.lblTitreEtabInfos_Couleur.TabIndex = 0
    Me.lblTitreEtabInfos_Couleur.Text = "Couleur à l'affichage"
    '
    'txtEtabInfos_Couleur
    '
    Appearance44.ForeColor = System.Drawing.SystemColors.ControlText
    Appearance44.ForeColorDisabled = System.Drawing.Color.Black
    Me.txtEtabInfos_Couleur.Appearance = Appearance44
    Me.txtEtabInfos_Couleur.Enabled = False
    Me.txtEtabInfos_Couleur.Font = New System.Drawing.Font("Verdana", 8.25!)
    Me.txtEtabInfos_Couleur.ForeColor = System.Drawing.SystemColors.ControlText
    Me.txtEtabInfos_Couleur.Location = New System.Drawing.Point(148, 13)
    Me.txtEtabInfos_Couleur.MaxLength = 40
    Me.txtEtabInfos_Couleur.Name = "txtEtabInfos_Couleur"
    Me.txtEtabInfos_Couleur.ReadOnly = True
    Me.txtEtabInfos_Couleur.Size = New System.Drawing.Size(23, 22)
    Me.txtEtabInfos_Couleur.TabIndex = 0
    '
    'cboEtabInfos_Couleur
    '
    Appearance48.BackColor = System.Drawing.SystemColors.Window
    Appearance48.BackColorDisabled = System.Drawing.SystemColors.Window
    Appearance48.ForeColor = System.Drawing.SystemColors.WindowText
    Appearance48.ForeColorDisabled = System.Drawing.SystemColors.WindowText
    Me.cboEtabInfos_Couleur.Appearance = Appearance48
    Me.cboEtabInfos_Couleur.Font = New System.Drawing.Font("Verdana", 8.25!)
    Me.cboEtabInfos_Couleur.Location = New System.Drawing.Point(148, 13)
    Me.cboEtabInfos_Couleur.Name = "cboEtabInfos_Couleur"
    Me.cboEtabInfos_Couleur.Size = New System.Drawing.Size(44, 22)
    Me.cboEtabInfos_Couleur.TabIndex = 4
    Me.cboEtabInfos_Couleur.Text = "Control"
    '
    'lblTitreAdministratif
    '
    Me.lblTitreAdministratif.AutoSize = True
    Me.lblTitreAdministratif.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.lblTitreAdministratif.Location = New System.Drawing.Point(339, 198)
    Me.lblTitreAdministratif.Name = "lblTitreAdministratif"
    Me.lblTitreAdministratif.Size = New System.Drawing.Size(79, 13)
    Me.lblTitreAdministratif.TabIndex = 0
    Me.lblTitreAdministratif.Text = "Administratif"
    '
    'lblTitreFonctions
    '
    Me.lblTitreFonctions.AutoSize = True
    Me.lblTitreFonctions.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.lblTitreFonctions.Location = New System.Drawing.Point(340, 14)
    Me.lblTitreFonctions.Name = "lblTitreFonctions"
    Me.lblTitreFonctions.Size = New System.Drawing.Size(60, 13)
    Me.lblTitreFonctions.TabIndex = 0
    Me.lblTitreFonctions.Text = "Fonctions"
    '
    'lblTitreCoordonnees
    '
    Me.lblTitreCoordonnees.AutoSize = True
    Me.lblTitreCoordonnees.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.lblTitreCoordonnees.Location = New System.Drawing.Point(26, 14)
    Me.lblTitreCoordonnees.Name = "lblTitreCoordonnees"
    Me.lblTitreCoordonnees.Size = New System.Drawing.Size(83, 13)
    Me.lblTitreCoordonnees.TabIndex = 0
    Me.lblTitreCoordonnees.Text = "Coordonnées"
    '
    'xgrpAutreInfo
    '
    Me.xgrpAutreInfo.BackColorInternal = System.Drawing.Color.Transparent
    Me.xgrpAutreInfo.Controls.Add(Me.UltraExpandableGroupBoxPanel1)
    Me.xgrpAutreInfo.ExpandedSize = New System.Drawing.Size(281, 75)
    Me.xgrpAutreInfo.Location = New System.Drawing.Point(22, 275)
    Me.xgrpAutreInfo.Name = "xgrpAutreInfo"
    Me.xgrpAutreInfo.Size = New System.Drawing.Size(281, 75)
    Me.xgrpAutreInfo.TabIndex = 12
    Me.xgrpAutreInfo.Text = "Autres Informations"
    '
    'UltraExpandableGroupBoxPanel1
    '
    Me.UltraExpandableGroupBoxPanel1.Controls.Add(Me.pnlAutreInfo)
    Me.UltraExpandableGroupBoxPanel1.Dock = System.Windows.Forms.DockStyle.Fill
    Me.UltraExpandableGroupBoxPanel1.Location = New System.Drawing.Point(3, 19)
    Me.UltraExpandableGroupBoxPanel1.Name = "UltraExpandableGroupBoxPanel1"
    Me.UltraExpandableGroupBoxPanel1.Size = New System.Drawing.Size(275, 53)
    Me.UltraExpandableGroupBoxPanel1.TabIndex = 0
    '
    'pnlAutreInfo
    '
    Me.pnlAutreInfo.Controls.Add(Me.lblTitreApe)
    Me.pnlAutreInfo.Controls.Add(Me.txtApe)
    Me.pnlAutreInfo.Controls.Add(Me.txtSiret)
    Me.pnlAutreInfo.Controls.Add(Me.lblTitreSiret)
    Me.pnlAutreInfo.Location = New System.Drawing.Point(6, 0)
    Me.pnlAutreInfo.Name = "pnlAutreInfo"
    Me.pnlAutreInfo.Size = New System.Drawing.Size(272, 51)
    Me.pnlAutreInfo.TabIndex = 1
    '
    'lblTitreApe
    '
    Appearance36.ForeColor = System.Drawing.Color.Black
    Appearance36.ForeColorDisabled = System.Drawing.Color.Black
    Appearance36.TextHAlignAsString = "Left"
    Appearance36.TextVAlignAsString = "Middle"
    Me.lblTitreApe.Appearance = Appearance36
    Me.lblTitreApe.BackColorInternal = System.Drawing.Color.Transparent
    Me.lblTitreApe.Font = New System.Drawing.Font("Verdana", 8.25!)
    Me.lblTitreApe.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.lblTitreApe.Location = New System.Drawing.Point(6, 7)
    Me.lblTitreApe.Name = "lblTitreApe"
    Me.lblTitreApe.Size = New System.Drawing.Size(47, 25)
    Me.lblTitreApe.TabIndex = 0
    Me.lblTitreApe.Text = "APE"
    '
    'txtApe
    '
    Appearance37.BackColor = System.Drawing.SystemColors.Window
    Appearance37.BackColorDisabled = System.Drawing.SystemColors.Window
    Appearance37.FontData.BoldAsString = "False"
    Appearance37.ForeColor = System.Drawing.SystemColors.WindowText
    Appearance37.ForeColorDisabled = System.Drawing.SystemColors.WindowText
    Me.txtApe.Appearance = Appearance37
    Me.txtApe.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.Text
    Me.txtApe.InputMask = "aaaaa"
    Me.txtApe.Location = New System.Drawing.Point(59, 9)
    Me.txtApe.Name = "txtApe"
    Me.txtApe.Size = New System.Drawing.Size(207, 21)
    Me.txtApe.TabIndex = 1
    '
    'txtSiret
    '
    Appearance38.BackColor = System.Drawing.SystemColors.Window
    Appearance38.BackColorDisabled = System.Drawing.SystemColors.Window
    Appearance38.FontData.BoldAsString = "False"
    Appearance38.ForeColor = System.Drawing.SystemColors.WindowText
    Appearance38.ForeColorDisabled = System.Drawing.SystemColors.WindowText
    Me.txtSiret.Appearance = Appearance38
    Me.txtSiret.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.Text
    Me.txtSiret.InputMask = "### ### ### #####"
    Me.txtSiret.Location = New System.Drawing.Point(59, 27)
    Me.txtSiret.Name = "txtSiret"
    Me.txtSiret.Size = New System.Drawing.Size(207, 21)
    Me.txtSiret.TabIndex = 2
    Me.txtSiret.Text = "   "
    '
    'lblTitreSiret
    '
    Appearance39.ForeColor = System.Drawing.Color.Black
    Appearance39.ForeColorDisabled = System.Drawing.Color.Black
    Appearance39.TextHAlignAsString = "Left"
    Appearance39.TextVAlignAsString = "Middle"
    Me.lblTitreSiret.Appearance = Appearance39
    Me.lblTitreSiret.BackColorInternal = System.Drawing.Color.Transparent
    Me.lblTitreSiret.Font = New System.Drawing.Font("Verdana", 8.25!)
    Me.lblTitreSiret.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.lblTitreSiret.Location = New System.Drawing.Point(6, 26)
    Me.lblTitreSiret.Name = "lblTitreSiret"
    Me.lblTitreSiret.Size = New System.Drawing.Size(47, 22)
    Me.lblTitreSiret.TabIndex = 0
    Me.lblTitreSiret.Text = "SIRET"
    '
    'grpAdministratif
    '
    Me.grpAdministratif.BackColorInternal = System.Drawing.Color.Transparent
    Me.grpAdministratif.Controls.Add(Me.lblTitreAcademie)
    Me.grpAdministratif.Controls.Add(Me.txtAcademie)
    Me.grpAdministratif.Controls.Add(Me.txtZone)
    Me.grpAdministratif.Controls.Add(Me.lblTitreDepartement)
    Me.grpAdministratif.Controls.Add(Me.txtDepartement)
    Me.grpAdministratif.Controls.Add(Me.lblTitreZone)
    Me.grpAdministratif.Controls.Add(Me.lblTitreCode2p5)
    Me.grpAdministratif.Controls.Add(Me.lblTitreNumEtab)
    Me.grpAdministratif.Controls.Add(Me.txtNumEtab)
    Me.grpAdministratif.Controls.Add(Me.txtCode2p5)
    Me.grpAdministratif.Enabled = False
    Me.grpAdministratif.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.grpAdministratif.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.grpAdministratif.Location = New System.Drawing.Point(326, 203)
    Me.grpAdministratif.Name = "grpAdministratif"
    Me.grpAdministratif.Size = New System.Drawing.Size(323, 147)
    Me.grpAdministratif.TabIndex = 3
    '
    'lblTitreAcademie
    '
    Appearance40.ForeColorDisabled = System.Drawing.Color.Black
    Me.lblTitreAcademie.Appearance = Appearance40
    Me.lblTitreAcademie.BackColorInternal = System.Drawing.Color.Transparent
    Me.lblTitreAcademie.Font = New System.Drawing.Font("Verdana", 8.25!)
    Me.lblTitreAcademie.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblTitreAcademie.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.lblTitreAcademie.Location = New System.Drawing.Point(17, 17)
    Me.lblTitreAcademie.Name = "lblTitreAcademie"
    Me.lblTitreAcademie.Size = New System.Drawing.Size(60, 18)
    Me.lblTitreAcademie.TabIndex = 0
    Me.lblTitreAcademie.Text = "Académie"
    '
    'txtAcademie
    '
    Appearance41.BackColor = System.Drawing.SystemColors.Window
    Appearance41.BackColorDisabled = System.Drawing.SystemColors.Window
    Appearance41.ForeColor = System.Drawing.SystemColors.ControlText
    Appearance41.ForeColorDisabled = System.Drawing.SystemColors.WindowText
    Me.txtAcademie.Appearance = Appearance41
    Me.txtAcademie.BackColor = System.Drawing.SystemColors.Window
    Me.txtAcademie.Font = New System.Drawing.Font("Verdana", 8.25!)
    Me.txtAcademie.ForeColor = System.Drawing.SystemColors.ControlText
    Me.txtAcademie.Location = New System.Drawing.Point(101, 14)
    Me.txtAcademie.MaxLength = 50
    Me.txtAcademie.Name = "txtAcademie"
    Me.txtAcademie.Size = New System.Drawing.Size(211, 22)
    Me.txtAcademie.TabIndex = 1
    Me.txtAcademie.Text = "Académie"
    '
    'txtZone
    '
    Appearance42.BackColor = System.Drawing.SystemColors.Window
    Appearance42.BackColorDisabled = System.Drawing.SystemColors.Window
    Appearance42.ForeColor = System.Drawing.SystemColors.ControlText
    Appearance42.ForeColorDisabled = System.Drawing.SystemColors.WindowText
    Me.txtZone.Appearance = Appearance42
    Me.txtZone.BackColor = System.Drawing.SystemColors.Window
    Me.txtZone.Font = New System.Drawing.Font("Verdana", 8.25!)
    Me.txtZone.ForeColor = System.Drawing.SystemColors.ControlText
    Me.txtZone.Location = New System.Drawing.Point(101, 56)
    Me.txtZone.MaxLength = 1
    Me.txtZone.Name = "txtZone"
    Me.txtZone.Size = New System.Drawing.Size(211, 22)
    Me.txtZone.TabIndex = 3
    Me.txtZone.Text = "Zone"
    '
    'lblTitreDepartement
    '
    Appearance43.ForeColorDisabled = System.Drawing.Color.Black
    Me.lblTitreDepartement.Appearance = Appearance43
    Me.lblTitreDepartement.BackColorInternal = System.Drawing.Color.Transparent
    Me.lblTitreDepartement.Font = New System.Drawing.Font("Verdana", 8.25!)
    Me.lblTitreDepartement.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblTitreDepartement.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.lblTitreDepartement.Location = New System.Drawing.Point(17, 38)
    Me.lblTitreDepartement.Name = "lblTitreDepartement"
    Me.lblTitreDepartement.Size = New System.Drawing.Size(84, 18)
    Me.lblTitreDepartement.TabIndex = 0
    Me.lblTitreDepartement.Text = "Département"
    '
    'txtDepartement
    '
    Appearance45.BackColor = System.Drawing.SystemColors.Window
    Appearance45.BackColorDisabled = System.Drawing.SystemColors.Window
    Appearance45.ForeColor = System.Drawing.SystemColors.ControlText
    Appearance45.ForeColorDisabled = System.Drawing.SystemColors.WindowText
    Me.txtDepartement.Appearance = Appearance45
    Me.txtDepartement.BackColor = System.Drawing.SystemColors.Window
    Me.txtDepartement.Font = New System.Drawing.Font("Verdana", 8.25!)
    Me.txtDepartement.ForeColor = System.Drawing.SystemColors.ControlText
    Me.txtDepartement.Location = New System.Drawing.Point(101, 35)
    Me.txtDepartement.MaxLength = 50
    Me.txtDepartement.Name = "txtDepartement"
    Me.txtDepartement.Size = New System.Drawing.Size(211, 22)
    Me.txtDepartement.TabIndex = 2
    Me.txtDepartement.Text = "Département"
    '
    'lblTitreZone
    '
    Appearance46.ForeColorDisabled = System.Drawing.Color.Black
    Me.lblTitreZone.Appearance = Appearance46
    Me.lblTitreZone.BackColorInternal = System.Drawing.Color.Transparent
    Me.lblTitreZone.Font = New System.Drawing.Font("Verdana", 8.25!)
    Me.lblTitreZone.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblTitreZone.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.lblTitreZone.Location = New System.Drawing.Point(17, 59)
    Me.lblTitreZone.Name = "lblTitreZone"
    Me.lblTitreZone.Size = New System.Drawing.Size(57, 18)
    Me.lblTitreZone.TabIndex = 0
    Me.lblTitreZone.Text = "Zone"
    '
    'lblTitreCode2p5
    '
    Appearance47.ForeColorDisabled = System.Drawing.Color.Black
    Me.lblTitreCode2p5.Appearance = Appearance47
    Me.lblTitreCode2p5.BackColorInternal = System.Drawing.Color.Transparent
    Me.lblTitreCode2p5.Font = New System.Drawing.Font("Verdana", 8.25!)
    Me.lblTitreCode2p5.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblTitreCode2p5.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.lblTitreCode2p5.Location = New System.Drawing.Point(17, 109)
    Me.lblTitreCode2p5.Name = "lblTitreCode2p5"
    Me.lblTitreCode2p5.Size = New System.Drawing.Size(66, 20)
    Me.lblTitreCode2p5.TabIndex = 0
    Me.lblTitreCode2p5.Text = "Code VELRELIA"
    '
    'lblTitreNumEtab
    '
    Appearance49.ForeColorDisabled = System.Drawing.Color.Black
    Me.lblTitreNumEtab.Appearance = Appearance49
    Me.lblTitreNumEtab.BackColorInternal = System.Drawing.Color.Transparent
    Me.lblTitreNumEtab.Font = New System.Drawing.Font("Verdana", 8.25!)
    Me.lblTitreNumEtab.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblTitreNumEtab.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.lblTitreNumEtab.Location = New System.Drawing.Point(17, 88)
    Me.lblTitreNumEtab.Name = "lblTitreNumEtab"
    Me.lblTitreNumEtab.Size = New System.Drawing.Size(84, 18)
    Me.lblTitreNumEtab.TabIndex = 0
    Me.lblTitreNumEtab.Text = "Numéro Etab."
    '
    'txtNumEtab
    '
    Appearance50.BackColor = System.Drawing.SystemColors.Window
    Appearance50.BackColorDisabled = System.Drawing.SystemColors.Window
    Appearance50.ForeColor = System.Drawing.SystemColors.ControlText
    Appearance50.ForeColorDisabled = System.Drawing.SystemColors.WindowText
    Me.txtNumEtab.Appearance = Appearance50
    Me.txtNumEtab.BackColor = System.Drawing.SystemColors.Window
    Me.txtNumEtab.Font = New System.Drawing.Font("Verdana", 8.25!)
    Me.txtNumEtab.ForeColor = System.Drawing.SystemColors.ControlText
    Me.txtNumEtab.Location = New System.Drawing.Point(101, 84)
    Me.txtNumEtab.MaxLength = 8
    Me.txtNumEtab.Name = "txtNumEtab"
    Me.txtNumEtab.Size = New System.Drawing.Size(211, 22)
    Me.txtNumEtab.TabIndex = 4
    Me.txtNumEtab.Text = "Code GEP"
    '
    'txtCode2p5
    '
    Appearance51.BackColor = System.Drawing.Color.LightGoldenrodYellow
    Appearance51.BackColorDisabled = System.Drawing.SystemColors.Window
    Appearance51.ForeColor = System.Drawing.SystemColors.ControlText
    Appearance51.ForeColorDisabled = System.Drawing.SystemColors.WindowText
    Me.txtCode2p5.Appearance = Appearance51
    Me.txtCode2p5.BackColor = System.Drawing.Color.LightGoldenrodYellow
    Me.txtCode2p5.Font = New System.Drawing.Font("Verdana", 8.25!)
    Me.txtCode2p5.ForeColor = System.Drawing.SystemColors.ControlText
    Me.txtCode2p5.Location = New System.Drawing.Point(101, 105)
    Me.txtCode2p5.MaxLength = 4
    Me.txtCode2p5.Name = "txtCode2p5"
    Me.txtCode2p5.Size = New System.Drawing.Size(211, 22)
    Me.txtCode2p5.TabIndex = 5
    Me.txtCode2p5.Text = "Code VELRELIA"
    '
    'grpFonction
    '
    Me.grpFonction.BackColorInternal = System.Drawing.Color.Transparent
    Me.grpFonction.Controls.Add(Me.txtNomGestion)
    Me.grpFonction.Controls.Add(Me.txtFctDirection)
    Me.grpFonction.Controls.Add(Me.lblTitreFctDirection)
    Me.grpFonction.Controls.Add(Me.lblTitreNomGestion)
    Me.grpFonction.Controls.Add(Me.lblTitreNomAutre)
    Me.grpFonction.Controls.Add(Me.lblTitreFctGestion)
    Me.grpFonction.Controls.Add(Me.lblTitreFctAutre)
    Me.grpFonction.Controls.Add(Me.txtNomDirection)
    Me.grpFonction.Controls.Add(Me.txtFctGestion)
    Me.grpFonction.Controls.Add(Me.txtFctAutre)
    Me.grpFonction.Controls.Add(Me.txtNomAutre)
    Me.grpFonction.Controls.Add(Me.lblTitreNomDirection)
    Me.grpFonction.Enabled = False
    Me.grpFonction.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.grpFonction.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.grpFonction.Location = New System.Drawing.Point(326, 21)
    Me.grpFonction.Name = "grpFonction"
    Me.grpFonction.Size = New System.Drawing.Size(323, 172)
    Me.grpFonction.TabIndex = 2
    '
    'txtNomGestion
    '
    Appearance52.BackColor = System.Drawing.SystemColors.Window
    Appearance52.BackColorDisabled = System.Drawing.SystemColors.Window
    Appearance52.ForeColor = System.Drawing.SystemColors.ControlText
    Appearance52.ForeColorDisabled = System.Drawing.SystemColors.WindowText
    Me.txtNomGestion.Appearance = Appearance52
    Me.txtNomGestion.BackColor = System.Drawing.SystemColors.Window
    Me.txtNomGestion.Font = New System.Drawing.Font("Verdana", 8.25!)
    Me.txtNomGestion.ForeColor = System.Drawing.SystemColors.ControlText
    Me.txtNomGestion.Location = New System.Drawing.Point(101, 85)
    Me.txtNomGestion.MaxLength = 20
    Me.txtNomGestion.Name = "txtNomGestion"
    Me.txtNomGestion.Size = New System.Drawing.Size(211, 22)
    Me.txtNomGestion.TabIndex = 4
    Me.txtNomGestion.Text = "Nom Gestion"
    '
    'txtFctDirection
    '
    Appearance53.BackColor = System.Drawing.SystemColors.Window
    Appearance53.BackColorDisabled = System.Drawing.SystemColors.Window
    Appearance53.ForeColor = System.Drawing.SystemColors.ControlText
    Appearance53.ForeColorDisabled = System.Drawing.SystemColors.WindowText
    Me.txtFctDirection.Appearance = Appearance53
    Me.txtFctDirection.BackColor = System.Drawing.SystemColors.Window
    Me.txtFctDirection.Font = New System.Drawing.Font("Verdana", 8.25!)
    Me.txtFctDirection.ForeColor = System.Drawing.SystemColors.ControlText
    Me.txtFctDirection.Location = New System.Drawing.Point(101, 15)
    Me.txtFctDirection.MaxLength = 30
    Me.txtFctDirection.Name = "txtFctDirection"
    Me.txtFctDirection.Size = New System.Drawing.Size(211, 22)
    Me.txtFctDirection.TabIndex = 1
    Me.txtFctDirection.Text = "Fonction Direction"
    '
    'lblTitreFctDirection
    '
    Appearance54.ForeColorDisabled = System.Drawing.Color.Black
    Me.lblTitreFctDirection.Appearance = Appearance54
    Me.lblTitreFctDirection.BackColorInternal = System.Drawing.Color.Transparent
    Me.lblTitreFctDirection.Font = New System.Drawing.Font("Verdana", 8.25!)
    Me.lblTitreFctDirection.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblTitreFctDirection.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.lblTitreFctDirection.Location = New System.Drawing.Point(19, 17)
    Me.lblTitreFctDirection.Name = "lblTitreFctDirection"
    Me.InitializeComponentPart2()
    Me.InitializeComponentPart3()
    Me.InitializeComponentPart4()
  End Sub

End Class
