' La fenêtre du banc de test, écrite d'après les contrôles et les gestionnaires que son code emploie
' (la disposition d'origine manque) : un onglet par matériel, comme le code les regroupe.
Partial Class frmMain

    ' Date du dernier pas du compteur de tmrRs232 et nombre de pas comptés
    Private g As Date
    Private _Compteur As Integer
    Private Delegate Sub LogEventDelegate(ByVal tEvent As String, ByVal evtCode As Short)

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.tmrMonnaie = New System.Windows.Forms.Timer(Me.components)
        Me.tmrPDA = New System.Windows.Forms.Timer(Me.components)
        Me.tmrRs232 = New System.Windows.Forms.Timer(Me.components)
        Me.tmrScrut = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me._Biometrie = New Biometrie()
        Me.tabMain = New System.Windows.Forms.TabControl()
        Me.tabPageEVROTEC = New System.Windows.Forms.TabPage()
        Me.GridPic = New VELRELIA.GridPIC.GridPic()
        Me.cmdDetecter = New System.Windows.Forms.Button()
        Me.pnlDetection = New System.Windows.Forms.Panel()
        Me.lblLastDetect = New System.Windows.Forms.Label()
        Me.cmdFermerMessage = New System.Windows.Forms.Button()
        Me.optLecteurPIC = New System.Windows.Forms.RadioButton()
        Me.optRs232 = New System.Windows.Forms.RadioButton()
        Me.cboCOMLecteur = New System.Windows.Forms.ComboBox()
        Me.chkPicUniversel = New System.Windows.Forms.CheckBox()
        Me.chkAplon = New System.Windows.Forms.CheckBox()
        Me.cboImprimateType = New System.Windows.Forms.ComboBox()
        Me.cboImprimanteCOM = New System.Windows.Forms.ComboBox()
        Me.cboAfficheur = New System.Windows.Forms.ComboBox()
        Me.cboAfficheurCOM = New System.Windows.Forms.ComboBox()
        Me.tabPageMateriel = New System.Windows.Forms.TabPage()
        Me.grpPicMateriel = New System.Windows.Forms.GroupBox()
        Me.pnlPICOptions = New System.Windows.Forms.Panel()
        Me.optPICRelaiRC3 = New System.Windows.Forms.RadioButton()
        Me.imgPICRelaiRC3 = New System.Windows.Forms.PictureBox()
        Me.optPICDap = New System.Windows.Forms.RadioButton()
        Me.optPICAfficheur = New System.Windows.Forms.RadioButton()
        Me.optPICBuzzer = New System.Windows.Forms.RadioButton()
        Me.optPICCompteur = New System.Windows.Forms.RadioButton()
        Me.optPICDepileur = New System.Windows.Forms.RadioButton()
        Me.optPICImprimer = New System.Windows.Forms.RadioButton()
        Me.optPICAfficheurCafet = New System.Windows.Forms.RadioButton()
        Me.optPICExtinction = New System.Windows.Forms.RadioButton()
        Me.imgPICExtinction = New System.Windows.Forms.PictureBox()
        Me.cmdPICEnvoyer = New System.Windows.Forms.Button()
        Me.optDepileurRSDepil = New System.Windows.Forms.RadioButton()
        Me.updDepiler = New System.Windows.Forms.NumericUpDown()
        Me.lblDepile = New System.Windows.Forms.Label()
        Me.chkDepileCJContinu = New System.Windows.Forms.CheckBox()
        Me.cmdArreterDepileCj = New System.Windows.Forms.Button()
        Me.lblCptDepileCj = New System.Windows.Forms.Label()
        Me.cmdAcces = New System.Windows.Forms.Button()
        Me.cmdRetard = New System.Windows.Forms.Button()
        Me.lblCarte = New System.Windows.Forms.Label()
        Me.cboCodage = New System.Windows.Forms.ComboBox()
        Me.ctrlPic = New Verif2.ctrlPic()
        Me.grpDAP = New System.Windows.Forms.GroupBox()
        Me.cboAdresseDAP = New System.Windows.Forms.ComboBox()
        Me.cmdDAP = New System.Windows.Forms.Button()
        Me.chkTraceDAP = New System.Windows.Forms.CheckBox()
        Me.cmdOpenFileDAP = New System.Windows.Forms.Button()
        Me.Dap1 = New VELRELIA.DriverPIC.DAP()
        Me.grpCompteur = New System.Windows.Forms.GroupBox()
        Me.lblEmis = New System.Windows.Forms.Label()
        Me.lblCptEmis = New System.Windows.Forms.Label()
        Me.lblRecep = New System.Windows.Forms.Label()
        Me.lblCptRecep = New System.Windows.Forms.Label()
        Me.lblErreur = New System.Windows.Forms.Label()
        Me.lblCptErreur = New System.Windows.Forms.Label()
        Me.grpPhotocopie = New System.Windows.Forms.GroupBox()
        Me.lblSession = New System.Windows.Forms.Label()
        Me.lblPICTempo = New System.Windows.Forms.Label()
        Me.lblPlusMoins = New System.Windows.Forms.Label()
        Me.lblCptCarte = New System.Windows.Forms.Label()
        Me.imgPICA3 = New System.Windows.Forms.PictureBox()
        Me.imgPICA4 = New System.Windows.Forms.PictureBox()
        Me.imgPICCoul = New System.Windows.Forms.PictureBox()
        Me.grpTG2460 = New System.Windows.Forms.GroupBox()
        Me.cmdTG2460 = New System.Windows.Forms.Button()
        Me.imgPresencePapier = New System.Windows.Forms.PictureBox()
        Me.imgPresenceRouleau = New System.Windows.Forms.PictureBox()
        Me.imgBourrage = New System.Windows.Forms.PictureBox()
        Me.imgMoteur = New System.Windows.Forms.PictureBox()
        Me.imgPapierSortie = New System.Windows.Forms.PictureBox()
        Me.imgBoutonFEED = New System.Windows.Forms.PictureBox()
        Me.imgBoutonPRINT = New System.Windows.Forms.PictureBox()
        Me.txtLogPrinter = New System.Windows.Forms.TextBox()
        Me.txtLogMateriel = New System.Windows.Forms.TextBox()
        Me.chkSaveCard = New System.Windows.Forms.CheckBox()
        Me.cmdOpenFileCard = New System.Windows.Forms.Button()
        Me.chkErrorTrans = New System.Windows.Forms.CheckBox()
        Me.cmdOpenFileError = New System.Windows.Forms.Button()
        Me.cmdVisuTrans = New System.Windows.Forms.Button()
        Me.tabPageMonnayeur = New System.Windows.Forms.TabPage()
        Me.cboMonnayeurSelect = New System.Windows.Forms.ComboBox()
        Me.imgMonnayeur = New System.Windows.Forms.PictureBox()
        Me.cmdMonnayeurOpen = New System.Windows.Forms.Button()
        Me.cmdMonnayeurClose = New System.Windows.Forms.Button()
        Me.cmdMonnayeurInhibe = New System.Windows.Forms.Button()
        Me.cmdMonnayeurReset = New System.Windows.Forms.Button()
        Me.cmdBilletReset = New System.Windows.Forms.Button()
        Me.lblMonnayeurMnt = New System.Windows.Forms.Label()
        Me.lblMntTotal = New System.Windows.Forms.Label()
        Me.grpInfosTubes = New System.Windows.Forms.GroupBox()
        Me.optCoinValue = New System.Windows.Forms.Label()
        Me.lblCoinCount = New System.Windows.Forms.Label()
        Me.chkTubeFull = New System.Windows.Forms.Label()
        Me.optCoinValue0 = New System.Windows.Forms.RadioButton()
        Me.lblCoinCount0 = New System.Windows.Forms.Label()
        Me.chkTubeFull0 = New System.Windows.Forms.CheckBox()
        Me.optCoinValue1 = New System.Windows.Forms.RadioButton()
        Me.lblCoinCount1 = New System.Windows.Forms.Label()
        Me.chkTubeFull1 = New System.Windows.Forms.CheckBox()
        Me.optCoinValue2 = New System.Windows.Forms.RadioButton()
        Me.lblCoinCount2 = New System.Windows.Forms.Label()
        Me.chkTubeFull2 = New System.Windows.Forms.CheckBox()
        Me.optCoinValue3 = New System.Windows.Forms.RadioButton()
        Me.lblCoinCount3 = New System.Windows.Forms.Label()
        Me.chkTubeFull3 = New System.Windows.Forms.CheckBox()
        Me.optCoinValue4 = New System.Windows.Forms.RadioButton()
        Me.lblCoinCount4 = New System.Windows.Forms.Label()
        Me.chkTubeFull4 = New System.Windows.Forms.CheckBox()
        Me.optCoinValue5 = New System.Windows.Forms.RadioButton()
        Me.lblCoinCount5 = New System.Windows.Forms.Label()
        Me.chkTubeFull5 = New System.Windows.Forms.CheckBox()
        Me.optCoinValue6 = New System.Windows.Forms.RadioButton()
        Me.lblCoinCount6 = New System.Windows.Forms.Label()
        Me.chkTubeFull6 = New System.Windows.Forms.CheckBox()
        Me.chkOnlinePiece = New System.Windows.Forms.CheckBox()
        Me.chkDeviceBusyPiece = New System.Windows.Forms.CheckBox()
        Me.chkPayoutBusyPiece = New System.Windows.Forms.CheckBox()
        Me.chkInhibitedPiece = New System.Windows.Forms.CheckBox()
        Me.chkTubeFillPiece = New System.Windows.Forms.CheckBox()
        Me.chkOnlineBillet = New System.Windows.Forms.CheckBox()
        Me.chkDeviceBusyBillet = New System.Windows.Forms.CheckBox()
        Me.chkInhibitedBillet = New System.Windows.Forms.CheckBox()
        Me.spnNbCoinReturn = New System.Windows.Forms.NumericUpDown()
        Me.cmdMonnayeurRetour = New System.Windows.Forms.Button()
        Me.cmdMonnayeurAnnuler = New System.Windows.Forms.Button()
        Me.txtLogMonnayeur = New System.Windows.Forms.TextBox()
        Me.tabPageCB = New System.Windows.Forms.TabPage()
        Me.cboCOMCarteBleue = New System.Windows.Forms.ComboBox()
        Me.cmdCBOpen = New System.Windows.Forms.Button()
        Me.cmdCBClose = New System.Windows.Forms.Button()
        Me.grpCB = New System.Windows.Forms.GroupBox()
        Me.optCBSolvabilite = New System.Windows.Forms.RadioButton()
        Me.optCBAnnuler = New System.Windows.Forms.RadioButton()
        Me.optCBTelecollecte = New System.Windows.Forms.RadioButton()
        Me.optCBEtatTelecollecte = New System.Windows.Forms.RadioButton()
        Me.optCBEtat = New System.Windows.Forms.RadioButton()
        Me.optCBDateHeure = New System.Windows.Forms.RadioButton()
        Me.optCBConsulteParam = New System.Windows.Forms.RadioButton()
        Me.optCBReboot = New System.Windows.Forms.RadioButton()
        Me.cmdCBEnvoyer = New System.Windows.Forms.Button()
        Me.cmdAbandon = New System.Windows.Forms.Button()
        Me.cmdCBImprimer = New System.Windows.Forms.Button()
        Me.txtAfficheurCB = New System.Windows.Forms.TextBox()
        Me.txtLogCB = New System.Windows.Forms.TextBox()
        Me.txtTicketCB = New System.Windows.Forms.TextBox()
        Me.tabPageLectPortable = New System.Windows.Forms.TabPage()
        Me.cboLecteurPortable = New System.Windows.Forms.ComboBox()
        Me.cboCOMLectPortable = New System.Windows.Forms.ComboBox()
        Me.optZebexDownload = New System.Windows.Forms.RadioButton()
        Me.optZebexClear = New System.Windows.Forms.RadioButton()
        Me.cmdZebexEnvoyer = New System.Windows.Forms.Button()
        Me.txtLogLectPortable = New System.Windows.Forms.TextBox()
        Me.tabPageBiometrie = New System.Windows.Forms.TabPage()
        Me.cmdBiomOpenCOM = New System.Windows.Forms.Button()
        Me.cmdBiomCloseCOM = New System.Windows.Forms.Button()
        Me.grpBiomPIC = New System.Windows.Forms.GroupBox()
        Me.cmdBiomPIC = New System.Windows.Forms.Button()
        Me.lblBiomLectureMain = New System.Windows.Forms.Label()
        Me.lblBiomCarte = New System.Windows.Forms.Label()
        Me.optBiomSauveMain = New System.Windows.Forms.RadioButton()
        Me.optBiomRestaureMain = New System.Windows.Forms.RadioButton()
        Me.optBiomSupp1Main = New System.Windows.Forms.RadioButton()
        Me.optBiomRAZ = New System.Windows.Forms.RadioButton()
        Me.optBiomRename = New System.Windows.Forms.RadioButton()
        Me.optBiomAff = New System.Windows.Forms.RadioButton()
        Me.grpBiomComplement = New System.Windows.Forms.GroupBox()
        Me.chkBiomAutreFichier = New System.Windows.Forms.CheckBox()
        Me.pnlBiomSupp1Main = New System.Windows.Forms.Panel()
        Me.txtBiomSupp1Main = New System.Windows.Forms.NumericUpDown()
        Me.pnlBiomRename = New System.Windows.Forms.Panel()
        Me.txtBiomNumToChange = New System.Windows.Forms.NumericUpDown()
        Me.txtBiomNewNum = New System.Windows.Forms.NumericUpDown()
        Me.cmdBiomEnvoyer = New System.Windows.Forms.Button()
        Me.progressBiom = New System.Windows.Forms.ProgressBar()
        Me.lblBiomInfo = New System.Windows.Forms.Label()
        Me.txtLogBiom = New System.Windows.Forms.TextBox()
        Me.tabPagePDA = New System.Windows.Forms.TabPage()
        Me.cboPdaVersion = New System.Windows.Forms.ComboBox()
        Me.cmdPdaInstall = New System.Windows.Forms.Button()
        Me.cmdPdaSendFile = New System.Windows.Forms.Button()
        Me.imgPDA = New System.Windows.Forms.PictureBox()
        Me.lblPdaEtat = New System.Windows.Forms.Label()
        Me.lblPdaNom = New System.Windows.Forms.Label()
        Me.lblPdaModele = New System.Windows.Forms.Label()
        Me.lblPdaVersion = New System.Windows.Forms.Label()
        Me.lblPdaVersionTS = New System.Windows.Forms.Label()
        Me.txtLogPDA = New System.Windows.Forms.TextBox()
        Me.imgOnCOM = New System.Windows.Forms.PictureBox()
        Me.lnkVersion = New System.Windows.Forms.LinkLabel()
        Me.cmdFermer = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.tabMain.Name = "tabMain"
        Me.tabMain.Location = New System.Drawing.Point(0, 0)
        Me.tabMain.Size = New System.Drawing.Size(1000, 640)
        Me.Controls.Add(Me.tabMain)
        Me.tabPageEVROTEC.Name = "tabPageEVROTEC"
        Me.tabPageEVROTEC.Text = "Configuration"
        Me.tabPageEVROTEC.AutoScroll = True
        Me.tabMain.Controls.Add(Me.tabPageEVROTEC)
        Me.GridPic.Name = "GridPic"
        Me.GridPic.Location = New System.Drawing.Point(8, 8)
        Me.GridPic.Size = New System.Drawing.Size(733, 250)
        Me.tabPageEVROTEC.Controls.Add(Me.GridPic)
        Me.cmdDetecter.Name = "cmdDetecter"
        Me.cmdDetecter.Location = New System.Drawing.Point(747, 8)
        Me.cmdDetecter.Size = New System.Drawing.Size(120, 26)
        Me.cmdDetecter.Text = "F9 - Détecter"
        Me.tabPageEVROTEC.Controls.Add(Me.cmdDetecter)
        Me.pnlDetection.Name = "pnlDetection"
        Me.pnlDetection.Location = New System.Drawing.Point(8, 262)
        Me.pnlDetection.Size = New System.Drawing.Size(578, 106)
        Me.tabPageEVROTEC.Controls.Add(Me.pnlDetection)
        Me.lblLastDetect.Name = "lblLastDetect"
        Me.lblLastDetect.Location = New System.Drawing.Point(8, 8)
        Me.lblLastDetect.Size = New System.Drawing.Size(560, 60)
        Me.pnlDetection.Controls.Add(Me.lblLastDetect)
        Me.cmdFermerMessage.Name = "cmdFermerMessage"
        Me.cmdFermerMessage.Location = New System.Drawing.Point(8, 72)
        Me.cmdFermerMessage.Size = New System.Drawing.Size(120, 26)
        Me.cmdFermerMessage.Text = "X"
        Me.pnlDetection.Controls.Add(Me.cmdFermerMessage)
        Me.optLecteurPIC.Name = "optLecteurPIC"
        Me.optLecteurPIC.Location = New System.Drawing.Point(592, 262)
        Me.optLecteurPIC.Size = New System.Drawing.Size(175, 22)
        Me.optLecteurPIC.Text = "Lecteurs sur cartes PIC"
        Me.tabPageEVROTEC.Controls.Add(Me.optLecteurPIC)
        Me.optRs232.Name = "optRs232"
        Me.optRs232.Location = New System.Drawing.Point(773, 262)
        Me.optRs232.Size = New System.Drawing.Size(175, 22)
        Me.optRs232.Text = "Lecteur RS232"
        Me.tabPageEVROTEC.Controls.Add(Me.optRs232)
        Me.cboCOMLecteur.Name = "cboCOMLecteur"
        Me.cboCOMLecteur.Location = New System.Drawing.Point(8, 372)
        Me.cboCOMLecteur.Size = New System.Drawing.Size(110, 21)
        Me.cboCOMLecteur.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCOMLecteur.Items.AddRange(New Object() {"COM1", "COM2", "COM3", "COM4", "COM5", "COM6", "COM7", "COM8", "COM9", "COM10", "COM11", "COM12", "COM13", "COM14", "COM15", "COM16", "COM17", "COM18", "COM19", "COM20"})
        Me.tabPageEVROTEC.Controls.Add(Me.cboCOMLecteur)
        Me.chkPicUniversel.Name = "chkPicUniversel"
        Me.chkPicUniversel.Location = New System.Drawing.Point(124, 372)
        Me.chkPicUniversel.Size = New System.Drawing.Size(150, 22)
        Me.chkPicUniversel.Text = "PIC universel"
        Me.tabPageEVROTEC.Controls.Add(Me.chkPicUniversel)
        Me.chkAplon.Name = "chkAplon"
        Me.chkAplon.Location = New System.Drawing.Point(280, 372)
        Me.chkAplon.Size = New System.Drawing.Size(150, 22)
        Me.chkAplon.Text = "Mode APLON"
        Me.tabPageEVROTEC.Controls.Add(Me.chkAplon)
        Me.cboImprimateType.Name = "cboImprimateType"
        Me.cboImprimateType.Location = New System.Drawing.Point(436, 372)
        Me.cboImprimateType.Size = New System.Drawing.Size(110, 21)
        Me.cboImprimateType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboImprimateType.Items.AddRange(New Object() {"Aucune", "Imprimante PIC", "TSP700", "TG2460", "CBM750", "ODP200"})
        Me.tabPageEVROTEC.Controls.Add(Me.cboImprimateType)
        Me.cboImprimanteCOM.Name = "cboImprimanteCOM"
        Me.cboImprimanteCOM.Location = New System.Drawing.Point(552, 372)
        Me.cboImprimanteCOM.Size = New System.Drawing.Size(110, 21)
        Me.cboImprimanteCOM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboImprimanteCOM.Items.AddRange(New Object() {"Aucune", "COM1", "COM2", "COM3", "COM4", "COM5", "COM6", "COM7", "COM8", "COM9", "COM10", "COM11", "COM12", "COM13", "COM14", "COM15", "COM16", "COM17", "COM18", "COM19", "COM20"})
        Me.tabPageEVROTEC.Controls.Add(Me.cboImprimanteCOM)
        Me.cboAfficheur.Name = "cboAfficheur"
        Me.cboAfficheur.Location = New System.Drawing.Point(668, 372)
        Me.cboAfficheur.Size = New System.Drawing.Size(110, 21)
        Me.cboAfficheur.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAfficheur.Items.AddRange(New Object() {"Afficheur standard", "Afficheur LCD"})
        Me.tabPageEVROTEC.Controls.Add(Me.cboAfficheur)
        Me.cboAfficheurCOM.Name = "cboAfficheurCOM"
        Me.cboAfficheurCOM.Location = New System.Drawing.Point(784, 372)
        Me.cboAfficheurCOM.Size = New System.Drawing.Size(110, 21)
        Me.cboAfficheurCOM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAfficheurCOM.Items.AddRange(New Object() {"Aucun", "COM1", "COM2", "COM3", "COM4", "COM5", "COM6", "COM7", "COM8", "COM9", "COM10", "COM11", "COM12", "COM13", "COM14", "COM15", "COM16", "COM17", "COM18", "COM19", "COM20"})
        Me.tabPageEVROTEC.Controls.Add(Me.cboAfficheurCOM)
        Me.tabPageMateriel.Name = "tabPageMateriel"
        Me.tabPageMateriel.Text = "Matériel PIC"
        Me.tabPageMateriel.AutoScroll = True
        Me.tabMain.Controls.Add(Me.tabPageMateriel)
        Me.grpPicMateriel.Name = "grpPicMateriel"
        Me.grpPicMateriel.Location = New System.Drawing.Point(8, 8)
        Me.grpPicMateriel.Size = New System.Drawing.Size(440, 260)
        Me.grpPicMateriel.Text = "Tests des cartes PIC"
        Me.tabPageMateriel.Controls.Add(Me.grpPicMateriel)
        Me.pnlPICOptions.Name = "pnlPICOptions"
        Me.pnlPICOptions.Location = New System.Drawing.Point(8, 20)
        Me.pnlPICOptions.Size = New System.Drawing.Size(400, 142)
        Me.grpPicMateriel.Controls.Add(Me.pnlPICOptions)
        Me.optPICRelaiRC3.Name = "optPICRelaiRC3"
        Me.optPICRelaiRC3.Location = New System.Drawing.Point(8, 8)
        Me.optPICRelaiRC3.Size = New System.Drawing.Size(175, 22)
        Me.optPICRelaiRC3.Text = "F1 - Relais RC3"
        Me.pnlPICOptions.Controls.Add(Me.optPICRelaiRC3)
        Me.imgPICRelaiRC3.Name = "imgPICRelaiRC3"
        Me.imgPICRelaiRC3.Location = New System.Drawing.Point(189, 8)
        Me.imgPICRelaiRC3.Size = New System.Drawing.Size(20, 20)
        Me.imgPICRelaiRC3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pnlPICOptions.Controls.Add(Me.imgPICRelaiRC3)
        Me.optPICDap.Name = "optPICDap"
        Me.optPICDap.Location = New System.Drawing.Point(215, 8)
        Me.optPICDap.Size = New System.Drawing.Size(175, 22)
        Me.optPICDap.Text = "F2 - DAP"
        Me.pnlPICOptions.Controls.Add(Me.optPICDap)
        Me.optPICAfficheur.Name = "optPICAfficheur"
        Me.optPICAfficheur.Location = New System.Drawing.Point(8, 34)
        Me.optPICAfficheur.Size = New System.Drawing.Size(175, 22)
        Me.optPICAfficheur.Text = "F3 - Afficheur"
        Me.pnlPICOptions.Controls.Add(Me.optPICAfficheur)
        Me.optPICBuzzer.Name = "optPICBuzzer"
        Me.optPICBuzzer.Location = New System.Drawing.Point(189, 34)
        Me.optPICBuzzer.Size = New System.Drawing.Size(175, 22)
        Me.optPICBuzzer.Text = "F4 - Buzzer"
        Me.pnlPICOptions.Controls.Add(Me.optPICBuzzer)
        Me.optPICCompteur.Name = "optPICCompteur"
        Me.optPICCompteur.Location = New System.Drawing.Point(8, 60)
        Me.optPICCompteur.Size = New System.Drawing.Size(175, 22)
        Me.optPICCompteur.Text = "F5 - Compteur"
        Me.pnlPICOptions.Controls.Add(Me.optPICCompteur)
        Me.optPICDepileur.Name = "optPICDepileur"
        Me.optPICDepileur.Location = New System.Drawing.Point(189, 60)
        Me.optPICDepileur.Size = New System.Drawing.Size(175, 22)
        Me.optPICDepileur.Text = "F6 - Dépileur"
        Me.pnlPICOptions.Controls.Add(Me.optPICDepileur)
        Me.optPICImprimer.Name = "optPICImprimer"
        Me.optPICImprimer.Location = New System.Drawing.Point(8, 86)
        Me.optPICImprimer.Size = New System.Drawing.Size(175, 22)
        Me.optPICImprimer.Text = "F7 - Imprimer"
        Me.pnlPICOptions.Controls.Add(Me.optPICImprimer)
        Me.optPICAfficheurCafet.Name = "optPICAfficheurCafet"
        Me.optPICAfficheurCafet.Location = New System.Drawing.Point(189, 86)
        Me.optPICAfficheurCafet.Size = New System.Drawing.Size(175, 22)
        Me.optPICAfficheurCafet.Text = "F8 - Afficheur client"
        Me.pnlPICOptions.Controls.Add(Me.optPICAfficheurCafet)
        Me.optPICExtinction.Name = "optPICExtinction"
        Me.optPICExtinction.Location = New System.Drawing.Point(8, 112)
        Me.optPICExtinction.Size = New System.Drawing.Size(175, 22)
        Me.optPICExtinction.Text = "F9 - Extinction"
        Me.pnlPICOptions.Controls.Add(Me.optPICExtinction)
        Me.imgPICExtinction.Name = "imgPICExtinction"
        Me.imgPICExtinction.Location = New System.Drawing.Point(189, 112)
        Me.imgPICExtinction.Size = New System.Drawing.Size(20, 20)
        Me.imgPICExtinction.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pnlPICOptions.Controls.Add(Me.imgPICExtinction)
        Me.cmdPICEnvoyer.Name = "cmdPICEnvoyer"
        Me.cmdPICEnvoyer.Location = New System.Drawing.Point(8, 166)
        Me.cmdPICEnvoyer.Size = New System.Drawing.Size(120, 26)
        Me.cmdPICEnvoyer.Text = "F12 - Envoyer"
        Me.grpPicMateriel.Controls.Add(Me.cmdPICEnvoyer)
        Me.optDepileurRSDepil.Name = "optDepileurRSDepil"
        Me.optDepileurRSDepil.Location = New System.Drawing.Point(134, 166)
        Me.optDepileurRSDepil.Size = New System.Drawing.Size(175, 22)
        Me.optDepileurRSDepil.Text = "Dépileur RSDepil"
        Me.grpPicMateriel.Controls.Add(Me.optDepileurRSDepil)
        Me.updDepiler.Name = "updDepiler"
        Me.updDepiler.Location = New System.Drawing.Point(315, 166)
        Me.updDepiler.Size = New System.Drawing.Size(70, 20)
        Me.grpPicMateriel.Controls.Add(Me.updDepiler)
        Me.lblDepile.Name = "lblDepile"
        Me.lblDepile.Location = New System.Drawing.Point(8, 196)
        Me.lblDepile.Size = New System.Drawing.Size(140, 20)
        Me.lblDepile.Text = "Cartes à dépiler"
        Me.grpPicMateriel.Controls.Add(Me.lblDepile)
        Me.chkDepileCJContinu.Name = "chkDepileCJContinu"
        Me.chkDepileCJContinu.Location = New System.Drawing.Point(154, 196)
        Me.chkDepileCJContinu.Size = New System.Drawing.Size(150, 22)
        Me.chkDepileCJContinu.Text = "Dépiler en continu"
        Me.grpPicMateriel.Controls.Add(Me.chkDepileCJContinu)
        Me.cmdArreterDepileCj.Name = "cmdArreterDepileCj"
        Me.cmdArreterDepileCj.Location = New System.Drawing.Point(310, 196)
        Me.cmdArreterDepileCj.Size = New System.Drawing.Size(120, 26)
        Me.cmdArreterDepileCj.Text = "Arrêter"
        Me.grpPicMateriel.Controls.Add(Me.cmdArreterDepileCj)
        Me.lblCptDepileCj.Name = "lblCptDepileCj"
        Me.lblCptDepileCj.Location = New System.Drawing.Point(8, 226)
        Me.lblCptDepileCj.Size = New System.Drawing.Size(140, 20)
        Me.lblCptDepileCj.Text = "0"
        Me.grpPicMateriel.Controls.Add(Me.lblCptDepileCj)
        Me.cmdAcces.Name = "cmdAcces"
        Me.cmdAcces.Location = New System.Drawing.Point(154, 226)
        Me.cmdAcces.Size = New System.Drawing.Size(120, 26)
        Me.cmdAcces.Text = "Accès"
        Me.grpPicMateriel.Controls.Add(Me.cmdAcces)
        Me.cmdRetard.Name = "cmdRetard"
        Me.cmdRetard.Location = New System.Drawing.Point(280, 226)
        Me.cmdRetard.Size = New System.Drawing.Size(120, 26)
        Me.cmdRetard.Text = "Retard"
        Me.grpPicMateriel.Controls.Add(Me.cmdRetard)
        Me.lblCarte.Name = "lblCarte"
        Me.lblCarte.Location = New System.Drawing.Point(454, 8)
        Me.lblCarte.Size = New System.Drawing.Size(140, 20)
        Me.lblCarte.Text = ""
        Me.tabPageMateriel.Controls.Add(Me.lblCarte)
        Me.cboCodage.Name = "cboCodage"
        Me.cboCodage.Location = New System.Drawing.Point(600, 8)
        Me.cboCodage.Size = New System.Drawing.Size(110, 21)
        Me.cboCodage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboCodage.Items.AddRange(New Object() {"A", "B", "C", "D", "E", "F", "G", "H", "I", "J", "K", "L", "M", "N", "O", "P", "Q", "R", "S", "T", "U", "V", "W", "X", "Y", "Z"})
        Me.tabPageMateriel.Controls.Add(Me.cboCodage)
        Me.ctrlPic.Name = "ctrlPic"
        Me.ctrlPic.Location = New System.Drawing.Point(8, 272)
        Me.ctrlPic.Size = New System.Drawing.Size(300, 48)
        Me.tabPageMateriel.Controls.Add(Me.ctrlPic)
        Me.grpDAP.Name = "grpDAP"
        Me.grpDAP.Location = New System.Drawing.Point(314, 272)
        Me.grpDAP.Size = New System.Drawing.Size(410, 118)
        Me.grpDAP.Text = "DAP"
        Me.tabPageMateriel.Controls.Add(Me.grpDAP)
        Me.cboAdresseDAP.Name = "cboAdresseDAP"
        Me.cboAdresseDAP.Location = New System.Drawing.Point(8, 20)
        Me.cboAdresseDAP.Size = New System.Drawing.Size(110, 21)
        Me.cboAdresseDAP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAdresseDAP.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31", "32"})
        Me.grpDAP.Controls.Add(Me.cboAdresseDAP)
        Me.cmdDAP.Name = "cmdDAP"
        Me.cmdDAP.Location = New System.Drawing.Point(124, 20)
        Me.cmdDAP.Size = New System.Drawing.Size(120, 26)
        Me.cmdDAP.Text = "Laisser passer"
        Me.grpDAP.Controls.Add(Me.cmdDAP)
        Me.chkTraceDAP.Name = "chkTraceDAP"
        Me.chkTraceDAP.Location = New System.Drawing.Point(250, 20)
        Me.chkTraceDAP.Size = New System.Drawing.Size(150, 22)
        Me.chkTraceDAP.Text = "Tracer"
        Me.grpDAP.Controls.Add(Me.chkTraceDAP)
        Me.cmdOpenFileDAP.Name = "cmdOpenFileDAP"
        Me.cmdOpenFileDAP.Location = New System.Drawing.Point(8, 50)
        Me.cmdOpenFileDAP.Size = New System.Drawing.Size(120, 26)
        Me.cmdOpenFileDAP.Text = "LogDAP.txt"
        Me.grpDAP.Controls.Add(Me.cmdOpenFileDAP)
        Me.Dap1.Name = "Dap1"
        Me.Dap1.Location = New System.Drawing.Point(134, 50)
        Me.Dap1.Size = New System.Drawing.Size(180, 60)
        Me.grpDAP.Controls.Add(Me.Dap1)
        Me.grpCompteur.Name = "grpCompteur"
        Me.grpCompteur.Location = New System.Drawing.Point(8, 394)
        Me.grpCompteur.Size = New System.Drawing.Size(450, 72)
        Me.grpCompteur.Text = "Trames"
        Me.tabPageMateriel.Controls.Add(Me.grpCompteur)
        Me.lblEmis.Name = "lblEmis"
        Me.lblEmis.Location = New System.Drawing.Point(8, 20)
        Me.lblEmis.Size = New System.Drawing.Size(140, 20)
        Me.lblEmis.Text = "Émises"
        Me.grpCompteur.Controls.Add(Me.lblEmis)
        Me.lblCptEmis.Name = "lblCptEmis"
        Me.lblCptEmis.Location = New System.Drawing.Point(154, 20)
        Me.lblCptEmis.Size = New System.Drawing.Size(140, 20)
        Me.lblCptEmis.Text = "0"
        Me.grpCompteur.Controls.Add(Me.lblCptEmis)
        Me.lblRecep.Name = "lblRecep"
        Me.lblRecep.Location = New System.Drawing.Point(300, 20)
        Me.lblRecep.Size = New System.Drawing.Size(140, 20)
        Me.lblRecep.Text = "Reçues"
        Me.grpCompteur.Controls.Add(Me.lblRecep)
        Me.lblCptRecep.Name = "lblCptRecep"
        Me.lblCptRecep.Location = New System.Drawing.Point(8, 44)
        Me.lblCptRecep.Size = New System.Drawing.Size(140, 20)
        Me.lblCptRecep.Text = "0"
        Me.grpCompteur.Controls.Add(Me.lblCptRecep)
        Me.lblErreur.Name = "lblErreur"
        Me.lblErreur.Location = New System.Drawing.Point(154, 44)
        Me.lblErreur.Size = New System.Drawing.Size(140, 20)
        Me.lblErreur.Text = "Erreurs"
        Me.grpCompteur.Controls.Add(Me.lblErreur)
        Me.lblCptErreur.Name = "lblCptErreur"
        Me.lblCptErreur.Location = New System.Drawing.Point(300, 44)
        Me.lblCptErreur.Size = New System.Drawing.Size(140, 20)
        Me.lblCptErreur.Text = "0"
        Me.grpCompteur.Controls.Add(Me.lblCptErreur)
        Me.grpPhotocopie.Name = "grpPhotocopie"
        Me.grpPhotocopie.Location = New System.Drawing.Point(464, 394)
        Me.grpPhotocopie.Size = New System.Drawing.Size(450, 72)
        Me.grpPhotocopie.Text = "Photocopieur"
        Me.tabPageMateriel.Controls.Add(Me.grpPhotocopie)
        Me.lblSession.Name = "lblSession"
        Me.lblSession.Location = New System.Drawing.Point(8, 20)
        Me.lblSession.Size = New System.Drawing.Size(140, 20)
        Me.lblSession.Text = "Session FERMÉE"
        Me.grpPhotocopie.Controls.Add(Me.lblSession)
        Me.lblPICTempo.Name = "lblPICTempo"
        Me.lblPICTempo.Location = New System.Drawing.Point(154, 20)
        Me.lblPICTempo.Size = New System.Drawing.Size(140, 20)
        Me.lblPICTempo.Text = "0"
        Me.grpPhotocopie.Controls.Add(Me.lblPICTempo)
        Me.lblPlusMoins.Name = "lblPlusMoins"
        Me.lblPlusMoins.Location = New System.Drawing.Point(300, 20)
        Me.lblPlusMoins.Size = New System.Drawing.Size(140, 20)
        Me.lblPlusMoins.Text = ""
        Me.grpPhotocopie.Controls.Add(Me.lblPlusMoins)
        Me.lblCptCarte.Name = "lblCptCarte"
        Me.lblCptCarte.Location = New System.Drawing.Point(8, 44)
        Me.lblCptCarte.Size = New System.Drawing.Size(140, 20)
        Me.lblCptCarte.Text = "0"
        Me.grpPhotocopie.Controls.Add(Me.lblCptCarte)
        Me.imgPICA3.Name = "imgPICA3"
        Me.imgPICA3.Location = New System.Drawing.Point(154, 44)
        Me.imgPICA3.Size = New System.Drawing.Size(20, 20)
        Me.imgPICA3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.grpPhotocopie.Controls.Add(Me.imgPICA3)
        Me.imgPICA4.Name = "imgPICA4"
        Me.imgPICA4.Location = New System.Drawing.Point(180, 44)
        Me.imgPICA4.Size = New System.Drawing.Size(20, 20)
        Me.imgPICA4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.grpPhotocopie.Controls.Add(Me.imgPICA4)
        Me.imgPICCoul.Name = "imgPICCoul"
        Me.imgPICCoul.Location = New System.Drawing.Point(206, 44)
        Me.imgPICCoul.Size = New System.Drawing.Size(20, 20)
        Me.imgPICCoul.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.grpPhotocopie.Controls.Add(Me.imgPICCoul)
        Me.grpTG2460.Name = "grpTG2460"
        Me.grpTG2460.Location = New System.Drawing.Point(8, 470)
        Me.grpTG2460.Size = New System.Drawing.Size(320, 138)
        Me.grpTG2460.Text = "Imprimante TG2460"
        Me.tabPageMateriel.Controls.Add(Me.grpTG2460)
        Me.cmdTG2460.Name = "cmdTG2460"
        Me.cmdTG2460.Location = New System.Drawing.Point(8, 20)
        Me.cmdTG2460.Size = New System.Drawing.Size(120, 26)
        Me.cmdTG2460.Text = "État TG2460"
        Me.grpTG2460.Controls.Add(Me.cmdTG2460)
        Me.imgPresencePapier.Name = "imgPresencePapier"
        Me.imgPresencePapier.Location = New System.Drawing.Point(134, 20)
        Me.imgPresencePapier.Size = New System.Drawing.Size(20, 20)
        Me.imgPresencePapier.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.grpTG2460.Controls.Add(Me.imgPresencePapier)
        Me.imgPresenceRouleau.Name = "imgPresenceRouleau"
        Me.imgPresenceRouleau.Location = New System.Drawing.Point(160, 20)
        Me.imgPresenceRouleau.Size = New System.Drawing.Size(20, 20)
        Me.imgPresenceRouleau.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.grpTG2460.Controls.Add(Me.imgPresenceRouleau)
        Me.imgBourrage.Name = "imgBourrage"
        Me.imgBourrage.Location = New System.Drawing.Point(186, 20)
        Me.imgBourrage.Size = New System.Drawing.Size(20, 20)
        Me.imgBourrage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.grpTG2460.Controls.Add(Me.imgBourrage)
        Me.imgMoteur.Name = "imgMoteur"
        Me.imgMoteur.Location = New System.Drawing.Point(212, 20)
        Me.imgMoteur.Size = New System.Drawing.Size(20, 20)
        Me.imgMoteur.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.grpTG2460.Controls.Add(Me.imgMoteur)
        Me.imgPapierSortie.Name = "imgPapierSortie"
        Me.imgPapierSortie.Location = New System.Drawing.Point(238, 20)
        Me.imgPapierSortie.Size = New System.Drawing.Size(20, 20)
        Me.imgPapierSortie.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.grpTG2460.Controls.Add(Me.imgPapierSortie)
        Me.imgBoutonFEED.Name = "imgBoutonFEED"
        Me.imgBoutonFEED.Location = New System.Drawing.Point(264, 20)
        Me.imgBoutonFEED.Size = New System.Drawing.Size(20, 20)
        Me.imgBoutonFEED.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.grpTG2460.Controls.Add(Me.imgBoutonFEED)
        Me.imgBoutonPRINT.Name = "imgBoutonPRINT"
        Me.imgBoutonPRINT.Location = New System.Drawing.Point(290, 20)
        Me.imgBoutonPRINT.Size = New System.Drawing.Size(20, 20)
        Me.imgBoutonPRINT.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.grpTG2460.Controls.Add(Me.imgBoutonPRINT)
        Me.txtLogPrinter.Name = "txtLogPrinter"
        Me.txtLogPrinter.Location = New System.Drawing.Point(8, 50)
        Me.txtLogPrinter.Size = New System.Drawing.Size(300, 80)
        Me.txtLogPrinter.Multiline = True
        Me.txtLogPrinter.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.grpTG2460.Controls.Add(Me.txtLogPrinter)
        Me.txtLogMateriel.Name = "txtLogMateriel"
        Me.txtLogMateriel.Location = New System.Drawing.Point(334, 470)
        Me.txtLogMateriel.Size = New System.Drawing.Size(460, 160)
        Me.txtLogMateriel.Multiline = True
        Me.txtLogMateriel.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tabPageMateriel.Controls.Add(Me.txtLogMateriel)
        Me.chkSaveCard.Name = "chkSaveCard"
        Me.chkSaveCard.Location = New System.Drawing.Point(800, 470)
        Me.chkSaveCard.Size = New System.Drawing.Size(150, 22)
        Me.chkSaveCard.Text = "Enregistrer les cartes"
        Me.tabPageMateriel.Controls.Add(Me.chkSaveCard)
        Me.cmdOpenFileCard.Name = "cmdOpenFileCard"
        Me.cmdOpenFileCard.Location = New System.Drawing.Point(8, 634)
        Me.cmdOpenFileCard.Size = New System.Drawing.Size(120, 26)
        Me.cmdOpenFileCard.Text = "Cartes.txt"
        Me.tabPageMateriel.Controls.Add(Me.cmdOpenFileCard)
        Me.chkErrorTrans.Name = "chkErrorTrans"
        Me.chkErrorTrans.Location = New System.Drawing.Point(134, 634)
        Me.chkErrorTrans.Size = New System.Drawing.Size(150, 22)
        Me.chkErrorTrans.Text = "Tracer les erreurs"
        Me.tabPageMateriel.Controls.Add(Me.chkErrorTrans)
        Me.cmdOpenFileError.Name = "cmdOpenFileError"
        Me.cmdOpenFileError.Location = New System.Drawing.Point(290, 634)
        Me.cmdOpenFileError.Size = New System.Drawing.Size(120, 26)
        Me.cmdOpenFileError.Text = "Erreurs"
        Me.tabPageMateriel.Controls.Add(Me.cmdOpenFileError)
        Me.cmdVisuTrans.Name = "cmdVisuTrans"
        Me.cmdVisuTrans.Location = New System.Drawing.Point(416, 634)
        Me.cmdVisuTrans.Size = New System.Drawing.Size(120, 26)
        Me.cmdVisuTrans.Text = "Trames"
        Me.tabPageMateriel.Controls.Add(Me.cmdVisuTrans)
        Me.tabPageMonnayeur.Name = "tabPageMonnayeur"
        Me.tabPageMonnayeur.Text = "Monnayeur"
        Me.tabPageMonnayeur.AutoScroll = True
        Me.tabMain.Controls.Add(Me.tabPageMonnayeur)
        Me.cboMonnayeurSelect.Name = "cboMonnayeurSelect"
        Me.cboMonnayeurSelect.Location = New System.Drawing.Point(8, 8)
        Me.cboMonnayeurSelect.Size = New System.Drawing.Size(110, 21)
        Me.cboMonnayeurSelect.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMonnayeurSelect.Items.AddRange(New Object() {"Comestero RR6", "Coinco Guardian 6000", "NRI C2"})
        Me.tabPageMonnayeur.Controls.Add(Me.cboMonnayeurSelect)
        Me.imgMonnayeur.Name = "imgMonnayeur"
        Me.imgMonnayeur.Location = New System.Drawing.Point(124, 8)
        Me.imgMonnayeur.Size = New System.Drawing.Size(100, 100)
        Me.imgMonnayeur.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.tabPageMonnayeur.Controls.Add(Me.imgMonnayeur)
        Me.cmdMonnayeurOpen.Name = "cmdMonnayeurOpen"
        Me.cmdMonnayeurOpen.Location = New System.Drawing.Point(230, 8)
        Me.cmdMonnayeurOpen.Size = New System.Drawing.Size(120, 26)
        Me.cmdMonnayeurOpen.Text = "Ouvrir"
        Me.tabPageMonnayeur.Controls.Add(Me.cmdMonnayeurOpen)
        Me.cmdMonnayeurClose.Name = "cmdMonnayeurClose"
        Me.cmdMonnayeurClose.Location = New System.Drawing.Point(356, 8)
        Me.cmdMonnayeurClose.Size = New System.Drawing.Size(120, 26)
        Me.cmdMonnayeurClose.Text = "Fermer"
        Me.tabPageMonnayeur.Controls.Add(Me.cmdMonnayeurClose)
        Me.cmdMonnayeurInhibe.Name = "cmdMonnayeurInhibe"
        Me.cmdMonnayeurInhibe.Location = New System.Drawing.Point(482, 8)
        Me.cmdMonnayeurInhibe.Size = New System.Drawing.Size(120, 26)
        Me.cmdMonnayeurInhibe.Text = "Inhiber"
        Me.tabPageMonnayeur.Controls.Add(Me.cmdMonnayeurInhibe)
        Me.cmdMonnayeurReset.Name = "cmdMonnayeurReset"
        Me.cmdMonnayeurReset.Location = New System.Drawing.Point(608, 8)
        Me.cmdMonnayeurReset.Size = New System.Drawing.Size(120, 26)
        Me.cmdMonnayeurReset.Text = "Reset pièces"
        Me.tabPageMonnayeur.Controls.Add(Me.cmdMonnayeurReset)
        Me.cmdBilletReset.Name = "cmdBilletReset"
        Me.cmdBilletReset.Location = New System.Drawing.Point(734, 8)
        Me.cmdBilletReset.Size = New System.Drawing.Size(120, 26)
        Me.cmdBilletReset.Text = "Reset billets"
        Me.tabPageMonnayeur.Controls.Add(Me.cmdBilletReset)
        Me.lblMonnayeurMnt.Name = "lblMonnayeurMnt"
        Me.lblMonnayeurMnt.Location = New System.Drawing.Point(860, 8)
        Me.lblMonnayeurMnt.Size = New System.Drawing.Size(120, 30)
        Me.lblMonnayeurMnt.Text = "0,00"
        Me.lblMonnayeurMnt.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Bold)
        Me.tabPageMonnayeur.Controls.Add(Me.lblMonnayeurMnt)
        Me.lblMntTotal.Name = "lblMntTotal"
        Me.lblMntTotal.Location = New System.Drawing.Point(8, 112)
        Me.lblMntTotal.Size = New System.Drawing.Size(120, 30)
        Me.lblMntTotal.Text = "0,00"
        Me.lblMntTotal.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Bold)
        Me.tabPageMonnayeur.Controls.Add(Me.lblMntTotal)
        Me.grpInfosTubes.Name = "grpInfosTubes"
        Me.grpInfosTubes.Location = New System.Drawing.Point(134, 112)
        Me.grpInfosTubes.Size = New System.Drawing.Size(300, 230)
        Me.grpInfosTubes.Text = "Tubes"
        Me.tabPageMonnayeur.Controls.Add(Me.grpInfosTubes)
        Me.optCoinValue.Name = "optCoinValue"
        Me.optCoinValue.Location = New System.Drawing.Point(8, 20)
        Me.optCoinValue.Size = New System.Drawing.Size(90, 20)
        Me.optCoinValue.Text = "Valeur"
        Me.grpInfosTubes.Controls.Add(Me.optCoinValue)
        Me.lblCoinCount.Name = "lblCoinCount"
        Me.lblCoinCount.Location = New System.Drawing.Point(104, 20)
        Me.lblCoinCount.Size = New System.Drawing.Size(90, 20)
        Me.lblCoinCount.Text = "Nombre"
        Me.grpInfosTubes.Controls.Add(Me.lblCoinCount)
        Me.chkTubeFull.Name = "chkTubeFull"
        Me.chkTubeFull.Location = New System.Drawing.Point(200, 20)
        Me.chkTubeFull.Size = New System.Drawing.Size(90, 20)
        Me.chkTubeFull.Text = "Plein"
        Me.grpInfosTubes.Controls.Add(Me.chkTubeFull)
        Me.optCoinValue0.Name = "optCoinValue0"
        Me.optCoinValue0.Location = New System.Drawing.Point(8, 44)
        Me.optCoinValue0.Size = New System.Drawing.Size(90, 22)
        Me.grpInfosTubes.Controls.Add(Me.optCoinValue0)
        Me.lblCoinCount0.Name = "lblCoinCount0"
        Me.lblCoinCount0.Location = New System.Drawing.Point(104, 44)
        Me.lblCoinCount0.Size = New System.Drawing.Size(90, 20)
        Me.grpInfosTubes.Controls.Add(Me.lblCoinCount0)
        Me.chkTubeFull0.Name = "chkTubeFull0"
        Me.chkTubeFull0.Location = New System.Drawing.Point(200, 44)
        Me.chkTubeFull0.Size = New System.Drawing.Size(90, 22)
        Me.grpInfosTubes.Controls.Add(Me.chkTubeFull0)
        Me.optCoinValue1.Name = "optCoinValue1"
        Me.optCoinValue1.Location = New System.Drawing.Point(8, 70)
        Me.optCoinValue1.Size = New System.Drawing.Size(90, 22)
        Me.grpInfosTubes.Controls.Add(Me.optCoinValue1)
        Me.lblCoinCount1.Name = "lblCoinCount1"
        Me.lblCoinCount1.Location = New System.Drawing.Point(104, 70)
        Me.lblCoinCount1.Size = New System.Drawing.Size(90, 20)
        Me.grpInfosTubes.Controls.Add(Me.lblCoinCount1)
        Me.chkTubeFull1.Name = "chkTubeFull1"
        Me.chkTubeFull1.Location = New System.Drawing.Point(200, 70)
        Me.chkTubeFull1.Size = New System.Drawing.Size(90, 22)
        Me.grpInfosTubes.Controls.Add(Me.chkTubeFull1)
        Me.optCoinValue2.Name = "optCoinValue2"
        Me.optCoinValue2.Location = New System.Drawing.Point(8, 96)
        Me.optCoinValue2.Size = New System.Drawing.Size(90, 22)
        Me.grpInfosTubes.Controls.Add(Me.optCoinValue2)
        Me.lblCoinCount2.Name = "lblCoinCount2"
        Me.lblCoinCount2.Location = New System.Drawing.Point(104, 96)
        Me.lblCoinCount2.Size = New System.Drawing.Size(90, 20)
        Me.grpInfosTubes.Controls.Add(Me.lblCoinCount2)
        Me.chkTubeFull2.Name = "chkTubeFull2"
        Me.chkTubeFull2.Location = New System.Drawing.Point(200, 96)
        Me.chkTubeFull2.Size = New System.Drawing.Size(90, 22)
        Me.grpInfosTubes.Controls.Add(Me.chkTubeFull2)
        Me.optCoinValue3.Name = "optCoinValue3"
        Me.optCoinValue3.Location = New System.Drawing.Point(8, 122)
        Me.optCoinValue3.Size = New System.Drawing.Size(90, 22)
        Me.grpInfosTubes.Controls.Add(Me.optCoinValue3)
        Me.lblCoinCount3.Name = "lblCoinCount3"
        Me.lblCoinCount3.Location = New System.Drawing.Point(104, 122)
        Me.lblCoinCount3.Size = New System.Drawing.Size(90, 20)
        Me.grpInfosTubes.Controls.Add(Me.lblCoinCount3)
        Me.chkTubeFull3.Name = "chkTubeFull3"
        Me.chkTubeFull3.Location = New System.Drawing.Point(200, 122)
        Me.chkTubeFull3.Size = New System.Drawing.Size(90, 22)
        Me.grpInfosTubes.Controls.Add(Me.chkTubeFull3)
        Me.optCoinValue4.Name = "optCoinValue4"
        Me.optCoinValue4.Location = New System.Drawing.Point(8, 148)
        Me.optCoinValue4.Size = New System.Drawing.Size(90, 22)
        Me.grpInfosTubes.Controls.Add(Me.optCoinValue4)
        Me.lblCoinCount4.Name = "lblCoinCount4"
        Me.lblCoinCount4.Location = New System.Drawing.Point(104, 148)
        Me.lblCoinCount4.Size = New System.Drawing.Size(90, 20)
        Me.grpInfosTubes.Controls.Add(Me.lblCoinCount4)
        Me.chkTubeFull4.Name = "chkTubeFull4"
        Me.chkTubeFull4.Location = New System.Drawing.Point(200, 148)
        Me.chkTubeFull4.Size = New System.Drawing.Size(90, 22)
        Me.grpInfosTubes.Controls.Add(Me.chkTubeFull4)
        Me.optCoinValue5.Name = "optCoinValue5"
        Me.optCoinValue5.Location = New System.Drawing.Point(8, 174)
        Me.optCoinValue5.Size = New System.Drawing.Size(90, 22)
        Me.grpInfosTubes.Controls.Add(Me.optCoinValue5)
        Me.lblCoinCount5.Name = "lblCoinCount5"
        Me.lblCoinCount5.Location = New System.Drawing.Point(104, 174)
        Me.lblCoinCount5.Size = New System.Drawing.Size(90, 20)
        Me.grpInfosTubes.Controls.Add(Me.lblCoinCount5)
        Me.chkTubeFull5.Name = "chkTubeFull5"
        Me.chkTubeFull5.Location = New System.Drawing.Point(200, 174)
        Me.chkTubeFull5.Size = New System.Drawing.Size(90, 22)
        Me.grpInfosTubes.Controls.Add(Me.chkTubeFull5)
        Me.optCoinValue6.Name = "optCoinValue6"
        Me.optCoinValue6.Location = New System.Drawing.Point(8, 200)
        Me.optCoinValue6.Size = New System.Drawing.Size(90, 22)
        Me.grpInfosTubes.Controls.Add(Me.optCoinValue6)
        Me.lblCoinCount6.Name = "lblCoinCount6"
        Me.lblCoinCount6.Location = New System.Drawing.Point(104, 200)
        Me.lblCoinCount6.Size = New System.Drawing.Size(90, 20)
        Me.grpInfosTubes.Controls.Add(Me.lblCoinCount6)
        Me.chkTubeFull6.Name = "chkTubeFull6"
        Me.chkTubeFull6.Location = New System.Drawing.Point(200, 200)
        Me.chkTubeFull6.Size = New System.Drawing.Size(90, 22)
        Me.grpInfosTubes.Controls.Add(Me.chkTubeFull6)
        Me.chkOnlinePiece.Name = "chkOnlinePiece"
        Me.chkOnlinePiece.Location = New System.Drawing.Point(440, 112)
        Me.chkOnlinePiece.Size = New System.Drawing.Size(150, 22)
        Me.chkOnlinePiece.Text = "Pièces en ligne"
        Me.tabPageMonnayeur.Controls.Add(Me.chkOnlinePiece)
        Me.chkDeviceBusyPiece.Name = "chkDeviceBusyPiece"
        Me.chkDeviceBusyPiece.Location = New System.Drawing.Point(596, 112)
        Me.chkDeviceBusyPiece.Size = New System.Drawing.Size(150, 22)
        Me.chkDeviceBusyPiece.Text = "Pièces occupé"
        Me.tabPageMonnayeur.Controls.Add(Me.chkDeviceBusyPiece)
        Me.chkPayoutBusyPiece.Name = "chkPayoutBusyPiece"
        Me.chkPayoutBusyPiece.Location = New System.Drawing.Point(752, 112)
        Me.chkPayoutBusyPiece.Size = New System.Drawing.Size(150, 22)
        Me.chkPayoutBusyPiece.Text = "Rendu en cours"
        Me.tabPageMonnayeur.Controls.Add(Me.chkPayoutBusyPiece)
        Me.chkInhibitedPiece.Name = "chkInhibitedPiece"
        Me.chkInhibitedPiece.Location = New System.Drawing.Point(8, 346)
        Me.chkInhibitedPiece.Size = New System.Drawing.Size(150, 22)
        Me.chkInhibitedPiece.Text = "Pièces inhibées"
        Me.tabPageMonnayeur.Controls.Add(Me.chkInhibitedPiece)
        Me.chkTubeFillPiece.Name = "chkTubeFillPiece"
        Me.chkTubeFillPiece.Location = New System.Drawing.Point(164, 346)
        Me.chkTubeFillPiece.Size = New System.Drawing.Size(150, 22)
        Me.chkTubeFillPiece.Text = "Remplissage"
        Me.tabPageMonnayeur.Controls.Add(Me.chkTubeFillPiece)
        Me.chkOnlineBillet.Name = "chkOnlineBillet"
        Me.chkOnlineBillet.Location = New System.Drawing.Point(320, 346)
        Me.chkOnlineBillet.Size = New System.Drawing.Size(150, 22)
        Me.chkOnlineBillet.Text = "Billets en ligne"
        Me.tabPageMonnayeur.Controls.Add(Me.chkOnlineBillet)
        Me.chkDeviceBusyBillet.Name = "chkDeviceBusyBillet"
        Me.chkDeviceBusyBillet.Location = New System.Drawing.Point(476, 346)
        Me.chkDeviceBusyBillet.Size = New System.Drawing.Size(150, 22)
        Me.chkDeviceBusyBillet.Text = "Billets occupé"
        Me.tabPageMonnayeur.Controls.Add(Me.chkDeviceBusyBillet)
        Me.chkInhibitedBillet.Name = "chkInhibitedBillet"
        Me.chkInhibitedBillet.Location = New System.Drawing.Point(632, 346)
        Me.chkInhibitedBillet.Size = New System.Drawing.Size(150, 22)
        Me.chkInhibitedBillet.Text = "Billets inhibés"
        Me.tabPageMonnayeur.Controls.Add(Me.chkInhibitedBillet)
        Me.spnNbCoinReturn.Name = "spnNbCoinReturn"
        Me.spnNbCoinReturn.Location = New System.Drawing.Point(788, 346)
        Me.spnNbCoinReturn.Size = New System.Drawing.Size(70, 20)
        Me.tabPageMonnayeur.Controls.Add(Me.spnNbCoinReturn)
        Me.cmdMonnayeurRetour.Name = "cmdMonnayeurRetour"
        Me.cmdMonnayeurRetour.Location = New System.Drawing.Point(8, 372)
        Me.cmdMonnayeurRetour.Size = New System.Drawing.Size(120, 26)
        Me.cmdMonnayeurRetour.Text = "Rendre"
        Me.tabPageMonnayeur.Controls.Add(Me.cmdMonnayeurRetour)
        Me.cmdMonnayeurAnnuler.Name = "cmdMonnayeurAnnuler"
        Me.cmdMonnayeurAnnuler.Location = New System.Drawing.Point(134, 372)
        Me.cmdMonnayeurAnnuler.Size = New System.Drawing.Size(120, 26)
        Me.cmdMonnayeurAnnuler.Text = "Vider les tubes"
        Me.tabPageMonnayeur.Controls.Add(Me.cmdMonnayeurAnnuler)
        Me.txtLogMonnayeur.Name = "txtLogMonnayeur"
        Me.txtLogMonnayeur.Location = New System.Drawing.Point(260, 372)
        Me.txtLogMonnayeur.Size = New System.Drawing.Size(460, 160)
        Me.txtLogMonnayeur.Multiline = True
        Me.txtLogMonnayeur.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tabPageMonnayeur.Controls.Add(Me.txtLogMonnayeur)
        Me.tabPageCB.Name = "tabPageCB"
        Me.tabPageCB.Text = "Carte bancaire (CAD30)"
        Me.tabPageCB.AutoScroll = True
        Me.tabMain.Controls.Add(Me.tabPageCB)
        Me.cboCOMCarteBleue.Name = "cboCOMCarteBleue"
        Me.cboCOMCarteBleue.Location = New System.Drawing.Point(8, 8)
        Me.cboCOMCarteBleue.Size = New System.Drawing.Size(110, 21)
        Me.cboCOMCarteBleue.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCOMCarteBleue.Items.AddRange(New Object() {"COM1", "COM2", "COM3", "COM4", "COM5", "COM6", "COM7", "COM8", "COM9", "COM10", "COM11", "COM12", "COM13", "COM14", "COM15", "COM16", "COM17", "COM18", "COM19", "COM20"})
        Me.tabPageCB.Controls.Add(Me.cboCOMCarteBleue)
        Me.cmdCBOpen.Name = "cmdCBOpen"
        Me.cmdCBOpen.Location = New System.Drawing.Point(124, 8)
        Me.cmdCBOpen.Size = New System.Drawing.Size(120, 26)
        Me.cmdCBOpen.Text = "Ouvrir"
        Me.tabPageCB.Controls.Add(Me.cmdCBOpen)
        Me.cmdCBClose.Name = "cmdCBClose"
        Me.cmdCBClose.Location = New System.Drawing.Point(250, 8)
        Me.cmdCBClose.Size = New System.Drawing.Size(120, 26)
        Me.cmdCBClose.Text = "Fermer"
        Me.tabPageCB.Controls.Add(Me.cmdCBClose)
        Me.grpCB.Name = "grpCB"
        Me.grpCB.Location = New System.Drawing.Point(376, 8)
        Me.grpCB.Size = New System.Drawing.Size(374, 128)
        Me.grpCB.Text = "Demandes"
        Me.tabPageCB.Controls.Add(Me.grpCB)
        Me.optCBSolvabilite.Name = "optCBSolvabilite"
        Me.optCBSolvabilite.Location = New System.Drawing.Point(8, 20)
        Me.optCBSolvabilite.Size = New System.Drawing.Size(175, 22)
        Me.optCBSolvabilite.Text = "F4 - Solvabilité"
        Me.grpCB.Controls.Add(Me.optCBSolvabilite)
        Me.optCBAnnuler.Name = "optCBAnnuler"
        Me.optCBAnnuler.Location = New System.Drawing.Point(189, 20)
        Me.optCBAnnuler.Size = New System.Drawing.Size(175, 22)
        Me.optCBAnnuler.Text = "F6 - Annuler"
        Me.grpCB.Controls.Add(Me.optCBAnnuler)
        Me.optCBTelecollecte.Name = "optCBTelecollecte"
        Me.optCBTelecollecte.Location = New System.Drawing.Point(8, 46)
        Me.optCBTelecollecte.Size = New System.Drawing.Size(175, 22)
        Me.optCBTelecollecte.Text = "F2 - Télécollecte"
        Me.grpCB.Controls.Add(Me.optCBTelecollecte)
        Me.optCBEtatTelecollecte.Name = "optCBEtatTelecollecte"
        Me.optCBEtatTelecollecte.Location = New System.Drawing.Point(189, 46)
        Me.optCBEtatTelecollecte.Size = New System.Drawing.Size(175, 22)
        Me.optCBEtatTelecollecte.Text = "F3 - État télécollecte"
        Me.grpCB.Controls.Add(Me.optCBEtatTelecollecte)
        Me.optCBEtat.Name = "optCBEtat"
        Me.optCBEtat.Location = New System.Drawing.Point(8, 72)
        Me.optCBEtat.Size = New System.Drawing.Size(175, 22)
        Me.optCBEtat.Text = "F7 - État"
        Me.grpCB.Controls.Add(Me.optCBEtat)
        Me.optCBDateHeure.Name = "optCBDateHeure"
        Me.optCBDateHeure.Location = New System.Drawing.Point(189, 72)
        Me.optCBDateHeure.Size = New System.Drawing.Size(175, 22)
        Me.optCBDateHeure.Text = "F8 - Date et heure"
        Me.grpCB.Controls.Add(Me.optCBDateHeure)
        Me.optCBConsulteParam.Name = "optCBConsulteParam"
        Me.optCBConsulteParam.Location = New System.Drawing.Point(8, 98)
        Me.optCBConsulteParam.Size = New System.Drawing.Size(175, 22)
        Me.optCBConsulteParam.Text = "F9 - Consultation"
        Me.grpCB.Controls.Add(Me.optCBConsulteParam)
        Me.optCBReboot.Name = "optCBReboot"
        Me.optCBReboot.Location = New System.Drawing.Point(189, 98)
        Me.optCBReboot.Size = New System.Drawing.Size(175, 22)
        Me.optCBReboot.Text = "F10 - Redémarrer"
        Me.grpCB.Controls.Add(Me.optCBReboot)
        Me.cmdCBEnvoyer.Name = "cmdCBEnvoyer"
        Me.cmdCBEnvoyer.Location = New System.Drawing.Point(756, 8)
        Me.cmdCBEnvoyer.Size = New System.Drawing.Size(120, 26)
        Me.cmdCBEnvoyer.Text = "F12 - Envoyer"
        Me.tabPageCB.Controls.Add(Me.cmdCBEnvoyer)
        Me.cmdAbandon.Name = "cmdAbandon"
        Me.cmdAbandon.Location = New System.Drawing.Point(8, 140)
        Me.cmdAbandon.Size = New System.Drawing.Size(120, 26)
        Me.cmdAbandon.Text = "Abandon"
        Me.tabPageCB.Controls.Add(Me.cmdAbandon)
        Me.cmdCBImprimer.Name = "cmdCBImprimer"
        Me.cmdCBImprimer.Location = New System.Drawing.Point(134, 140)
        Me.cmdCBImprimer.Size = New System.Drawing.Size(120, 26)
        Me.cmdCBImprimer.Text = "Imprimer le ticket"
        Me.tabPageCB.Controls.Add(Me.cmdCBImprimer)
        Me.txtAfficheurCB.Name = "txtAfficheurCB"
        Me.txtAfficheurCB.Location = New System.Drawing.Point(260, 140)
        Me.txtAfficheurCB.Size = New System.Drawing.Size(300, 40)
        Me.txtAfficheurCB.Multiline = True
        Me.txtAfficheurCB.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tabPageCB.Controls.Add(Me.txtAfficheurCB)
        Me.txtLogCB.Name = "txtLogCB"
        Me.txtLogCB.Location = New System.Drawing.Point(8, 184)
        Me.txtLogCB.Size = New System.Drawing.Size(460, 160)
        Me.txtLogCB.Multiline = True
        Me.txtLogCB.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tabPageCB.Controls.Add(Me.txtLogCB)
        Me.txtTicketCB.Name = "txtTicketCB"
        Me.txtTicketCB.Location = New System.Drawing.Point(474, 184)
        Me.txtTicketCB.Size = New System.Drawing.Size(460, 160)
        Me.txtTicketCB.Multiline = True
        Me.txtTicketCB.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tabPageCB.Controls.Add(Me.txtTicketCB)
        Me.tabPageLectPortable.Name = "tabPageLectPortable"
        Me.tabPageLectPortable.Text = "Lecteur portable"
        Me.tabPageLectPortable.AutoScroll = True
        Me.tabMain.Controls.Add(Me.tabPageLectPortable)
        Me.cboLecteurPortable.Name = "cboLecteurPortable"
        Me.cboLecteurPortable.Location = New System.Drawing.Point(8, 8)
        Me.cboLecteurPortable.Size = New System.Drawing.Size(110, 21)
        Me.cboLecteurPortable.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLecteurPortable.Items.AddRange(New Object() {"Zebex"})
        Me.tabPageLectPortable.Controls.Add(Me.cboLecteurPortable)
        Me.cboCOMLectPortable.Name = "cboCOMLectPortable"
        Me.cboCOMLectPortable.Location = New System.Drawing.Point(124, 8)
        Me.cboCOMLectPortable.Size = New System.Drawing.Size(110, 21)
        Me.cboCOMLectPortable.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCOMLectPortable.Items.AddRange(New Object() {"COM1", "COM2", "COM3", "COM4", "COM5", "COM6", "COM7", "COM8", "COM9", "COM10", "COM11", "COM12", "COM13", "COM14", "COM15", "COM16", "COM17", "COM18", "COM19", "COM20"})
        Me.tabPageLectPortable.Controls.Add(Me.cboCOMLectPortable)
        Me.optZebexDownload.Name = "optZebexDownload"
        Me.optZebexDownload.Location = New System.Drawing.Point(240, 8)
        Me.optZebexDownload.Size = New System.Drawing.Size(175, 22)
        Me.optZebexDownload.Text = "Télécharger"
        Me.tabPageLectPortable.Controls.Add(Me.optZebexDownload)
        Me.optZebexClear.Name = "optZebexClear"
        Me.optZebexClear.Location = New System.Drawing.Point(421, 8)
        Me.optZebexClear.Size = New System.Drawing.Size(175, 22)
        Me.optZebexClear.Text = "Effacer"
        Me.tabPageLectPortable.Controls.Add(Me.optZebexClear)
        Me.cmdZebexEnvoyer.Name = "cmdZebexEnvoyer"
        Me.cmdZebexEnvoyer.Location = New System.Drawing.Point(602, 8)
        Me.cmdZebexEnvoyer.Size = New System.Drawing.Size(120, 26)
        Me.cmdZebexEnvoyer.Text = "Envoyer"
        Me.tabPageLectPortable.Controls.Add(Me.cmdZebexEnvoyer)
        Me.txtLogLectPortable.Name = "txtLogLectPortable"
        Me.txtLogLectPortable.Location = New System.Drawing.Point(8, 38)
        Me.txtLogLectPortable.Size = New System.Drawing.Size(460, 160)
        Me.txtLogLectPortable.Multiline = True
        Me.txtLogLectPortable.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tabPageLectPortable.Controls.Add(Me.txtLogLectPortable)
        Me.tabPageBiometrie.Name = "tabPageBiometrie"
        Me.tabPageBiometrie.Text = "Biométrie"
        Me.tabPageBiometrie.AutoScroll = True
        Me.tabMain.Controls.Add(Me.tabPageBiometrie)
        Me.cmdBiomOpenCOM.Name = "cmdBiomOpenCOM"
        Me.cmdBiomOpenCOM.Location = New System.Drawing.Point(8, 8)
        Me.cmdBiomOpenCOM.Size = New System.Drawing.Size(120, 26)
        Me.cmdBiomOpenCOM.Text = "Ouvrir le port"
        Me.tabPageBiometrie.Controls.Add(Me.cmdBiomOpenCOM)
        Me.cmdBiomCloseCOM.Name = "cmdBiomCloseCOM"
        Me.cmdBiomCloseCOM.Location = New System.Drawing.Point(134, 8)
        Me.cmdBiomCloseCOM.Size = New System.Drawing.Size(120, 26)
        Me.cmdBiomCloseCOM.Text = "Fermer le port"
        Me.tabPageBiometrie.Controls.Add(Me.cmdBiomCloseCOM)
        Me.grpBiomPIC.Name = "grpBiomPIC"
        Me.grpBiomPIC.Location = New System.Drawing.Point(260, 8)
        Me.grpBiomPIC.Size = New System.Drawing.Size(430, 54)
        Me.grpBiomPIC.Text = "Lecture des mains"
        Me.tabPageBiometrie.Controls.Add(Me.grpBiomPIC)
        Me.cmdBiomPIC.Name = "cmdBiomPIC"
        Me.cmdBiomPIC.Location = New System.Drawing.Point(8, 20)
        Me.cmdBiomPIC.Size = New System.Drawing.Size(120, 26)
        Me.cmdBiomPIC.Text = "Lire"
        Me.grpBiomPIC.Controls.Add(Me.cmdBiomPIC)
        Me.lblBiomLectureMain.Name = "lblBiomLectureMain"
        Me.lblBiomLectureMain.Location = New System.Drawing.Point(134, 20)
        Me.lblBiomLectureMain.Size = New System.Drawing.Size(140, 20)
        Me.lblBiomLectureMain.Text = "Passez la main"
        Me.grpBiomPIC.Controls.Add(Me.lblBiomLectureMain)
        Me.lblBiomCarte.Name = "lblBiomCarte"
        Me.lblBiomCarte.Location = New System.Drawing.Point(280, 20)
        Me.lblBiomCarte.Size = New System.Drawing.Size(140, 20)
        Me.lblBiomCarte.Text = ""
        Me.grpBiomPIC.Controls.Add(Me.lblBiomCarte)
        Me.optBiomSauveMain.Name = "optBiomSauveMain"
        Me.optBiomSauveMain.Location = New System.Drawing.Point(696, 8)
        Me.optBiomSauveMain.Size = New System.Drawing.Size(175, 22)
        Me.optBiomSauveMain.Text = "Sauvegarder les mains"
        Me.tabPageBiometrie.Controls.Add(Me.optBiomSauveMain)
        Me.optBiomRestaureMain.Name = "optBiomRestaureMain"
        Me.optBiomRestaureMain.Location = New System.Drawing.Point(8, 66)
        Me.optBiomRestaureMain.Size = New System.Drawing.Size(175, 22)
        Me.optBiomRestaureMain.Text = "Restaurer les mains"
        Me.tabPageBiometrie.Controls.Add(Me.optBiomRestaureMain)
        Me.optBiomSupp1Main.Name = "optBiomSupp1Main"
        Me.optBiomSupp1Main.Location = New System.Drawing.Point(189, 66)
        Me.optBiomSupp1Main.Size = New System.Drawing.Size(175, 22)
        Me.optBiomSupp1Main.Text = "Supprimer une main"
        Me.tabPageBiometrie.Controls.Add(Me.optBiomSupp1Main)
        Me.optBiomRAZ.Name = "optBiomRAZ"
        Me.optBiomRAZ.Location = New System.Drawing.Point(370, 66)
        Me.optBiomRAZ.Size = New System.Drawing.Size(175, 22)
        Me.optBiomRAZ.Text = "Supprimer toutes les mains"
        Me.tabPageBiometrie.Controls.Add(Me.optBiomRAZ)
        Me.optBiomRename.Name = "optBiomRename"
        Me.optBiomRename.Location = New System.Drawing.Point(551, 66)
        Me.optBiomRename.Size = New System.Drawing.Size(175, 22)
        Me.optBiomRename.Text = "Renommer une main"
        Me.tabPageBiometrie.Controls.Add(Me.optBiomRename)
        Me.optBiomAff.Name = "optBiomAff"
        Me.optBiomAff.Location = New System.Drawing.Point(732, 66)
        Me.optBiomAff.Size = New System.Drawing.Size(175, 22)
        Me.optBiomAff.Text = "Message sur l'afficheur"
        Me.tabPageBiometrie.Controls.Add(Me.optBiomAff)
        Me.grpBiomComplement.Name = "grpBiomComplement"
        Me.grpBiomComplement.Location = New System.Drawing.Point(8, 92)
        Me.grpBiomComplement.Size = New System.Drawing.Size(468, 64)
        Me.grpBiomComplement.Text = "Complément"
        Me.tabPageBiometrie.Controls.Add(Me.grpBiomComplement)
        Me.chkBiomAutreFichier.Name = "chkBiomAutreFichier"
        Me.chkBiomAutreFichier.Location = New System.Drawing.Point(8, 20)
        Me.chkBiomAutreFichier.Size = New System.Drawing.Size(150, 22)
        Me.chkBiomAutreFichier.Text = "Autre fichier"
        Me.grpBiomComplement.Controls.Add(Me.chkBiomAutreFichier)
        Me.pnlBiomSupp1Main.Name = "pnlBiomSupp1Main"
        Me.pnlBiomSupp1Main.Location = New System.Drawing.Point(164, 20)
        Me.pnlBiomSupp1Main.Size = New System.Drawing.Size(124, 36)
        Me.grpBiomComplement.Controls.Add(Me.pnlBiomSupp1Main)
        Me.txtBiomSupp1Main.Name = "txtBiomSupp1Main"
        Me.txtBiomSupp1Main.Location = New System.Drawing.Point(8, 8)
        Me.txtBiomSupp1Main.Size = New System.Drawing.Size(70, 20)
        Me.pnlBiomSupp1Main.Controls.Add(Me.txtBiomSupp1Main)
        Me.pnlBiomRename.Name = "pnlBiomRename"
        Me.pnlBiomRename.Location = New System.Drawing.Point(294, 20)
        Me.pnlBiomRename.Size = New System.Drawing.Size(164, 36)
        Me.grpBiomComplement.Controls.Add(Me.pnlBiomRename)
        Me.txtBiomNumToChange.Name = "txtBiomNumToChange"
        Me.txtBiomNumToChange.Location = New System.Drawing.Point(8, 8)
        Me.txtBiomNumToChange.Size = New System.Drawing.Size(70, 20)
        Me.pnlBiomRename.Controls.Add(Me.txtBiomNumToChange)
        Me.txtBiomNewNum.Name = "txtBiomNewNum"
        Me.txtBiomNewNum.Location = New System.Drawing.Point(84, 8)
        Me.txtBiomNewNum.Size = New System.Drawing.Size(70, 20)
        Me.pnlBiomRename.Controls.Add(Me.txtBiomNewNum)
        Me.cmdBiomEnvoyer.Name = "cmdBiomEnvoyer"
        Me.cmdBiomEnvoyer.Location = New System.Drawing.Point(482, 92)
        Me.cmdBiomEnvoyer.Size = New System.Drawing.Size(120, 26)
        Me.cmdBiomEnvoyer.Text = "Envoyer"
        Me.tabPageBiometrie.Controls.Add(Me.cmdBiomEnvoyer)
        Me.progressBiom.Name = "progressBiom"
        Me.progressBiom.Location = New System.Drawing.Point(608, 92)
        Me.progressBiom.Size = New System.Drawing.Size(200, 18)
        Me.tabPageBiometrie.Controls.Add(Me.progressBiom)
        Me.lblBiomInfo.Name = "lblBiomInfo"
        Me.lblBiomInfo.Location = New System.Drawing.Point(8, 160)
        Me.lblBiomInfo.Size = New System.Drawing.Size(400, 20)
        Me.lblBiomInfo.Text = ""
        Me.tabPageBiometrie.Controls.Add(Me.lblBiomInfo)
        Me.txtLogBiom.Name = "txtLogBiom"
        Me.txtLogBiom.Location = New System.Drawing.Point(414, 160)
        Me.txtLogBiom.Size = New System.Drawing.Size(460, 160)
        Me.txtLogBiom.Multiline = True
        Me.txtLogBiom.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tabPageBiometrie.Controls.Add(Me.txtLogBiom)
        Me.tabPagePDA.Name = "tabPagePDA"
        Me.tabPagePDA.Text = "PDA"
        Me.tabPagePDA.AutoScroll = True
        Me.tabMain.Controls.Add(Me.tabPagePDA)
        Me.cboPdaVersion.Name = "cboPdaVersion"
        Me.cboPdaVersion.Location = New System.Drawing.Point(8, 8)
        Me.cboPdaVersion.Size = New System.Drawing.Size(110, 21)
        Me.cboPdaVersion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.tabPagePDA.Controls.Add(Me.cboPdaVersion)
        Me.cmdPdaInstall.Name = "cmdPdaInstall"
        Me.cmdPdaInstall.Location = New System.Drawing.Point(124, 8)
        Me.cmdPdaInstall.Size = New System.Drawing.Size(120, 26)
        Me.cmdPdaInstall.Text = "Installer"
        Me.tabPagePDA.Controls.Add(Me.cmdPdaInstall)
        Me.cmdPdaSendFile.Name = "cmdPdaSendFile"
        Me.cmdPdaSendFile.Location = New System.Drawing.Point(250, 8)
        Me.cmdPdaSendFile.Size = New System.Drawing.Size(120, 26)
        Me.cmdPdaSendFile.Text = "Envoyer les données"
        Me.tabPagePDA.Controls.Add(Me.cmdPdaSendFile)
        Me.imgPDA.Name = "imgPDA"
        Me.imgPDA.Location = New System.Drawing.Point(376, 8)
        Me.imgPDA.Size = New System.Drawing.Size(20, 20)
        Me.imgPDA.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.tabPagePDA.Controls.Add(Me.imgPDA)
        Me.lblPdaEtat.Name = "lblPdaEtat"
        Me.lblPdaEtat.Location = New System.Drawing.Point(402, 8)
        Me.lblPdaEtat.Size = New System.Drawing.Size(140, 20)
        Me.lblPdaEtat.Text = ""
        Me.tabPagePDA.Controls.Add(Me.lblPdaEtat)
        Me.lblPdaNom.Name = "lblPdaNom"
        Me.lblPdaNom.Location = New System.Drawing.Point(548, 8)
        Me.lblPdaNom.Size = New System.Drawing.Size(140, 20)
        Me.lblPdaNom.Text = ""
        Me.tabPagePDA.Controls.Add(Me.lblPdaNom)
        Me.lblPdaModele.Name = "lblPdaModele"
        Me.lblPdaModele.Location = New System.Drawing.Point(694, 8)
        Me.lblPdaModele.Size = New System.Drawing.Size(140, 20)
        Me.lblPdaModele.Text = ""
        Me.tabPagePDA.Controls.Add(Me.lblPdaModele)
        Me.lblPdaVersion.Name = "lblPdaVersion"
        Me.lblPdaVersion.Location = New System.Drawing.Point(840, 8)
        Me.lblPdaVersion.Size = New System.Drawing.Size(140, 20)
        Me.lblPdaVersion.Text = ""
        Me.tabPagePDA.Controls.Add(Me.lblPdaVersion)
        Me.lblPdaVersionTS.Name = "lblPdaVersionTS"
        Me.lblPdaVersionTS.Location = New System.Drawing.Point(8, 38)
        Me.lblPdaVersionTS.Size = New System.Drawing.Size(140, 20)
        Me.lblPdaVersionTS.Text = ""
        Me.tabPagePDA.Controls.Add(Me.lblPdaVersionTS)
        Me.txtLogPDA.Name = "txtLogPDA"
        Me.txtLogPDA.Location = New System.Drawing.Point(154, 38)
        Me.txtLogPDA.Size = New System.Drawing.Size(460, 160)
        Me.txtLogPDA.Multiline = True
        Me.txtLogPDA.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tabPagePDA.Controls.Add(Me.txtLogPDA)
        Me.imgOnCOM.Name = "imgOnCOM"
        Me.imgOnCOM.Location = New System.Drawing.Point(10, 648)
        Me.imgOnCOM.Size = New System.Drawing.Size(20, 20)
        Me.imgOnCOM.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.Controls.Add(Me.imgOnCOM)
        Me.lnkVersion.Name = "lnkVersion"
        Me.lnkVersion.Location = New System.Drawing.Point(40, 650)
        Me.lnkVersion.Size = New System.Drawing.Size(80, 20)
        Me.lnkVersion.Text = "V"
        Me.Controls.Add(Me.lnkVersion)
        Me.cmdFermer.Name = "cmdFermer"
        Me.cmdFermer.Location = New System.Drawing.Point(880, 646)
        Me.cmdFermer.Size = New System.Drawing.Size(110, 28)
        Me.cmdFermer.Text = "Fermer"
        Me.Controls.Add(Me.cmdFermer)
        Me.GridPic.Width = 733
        Me.optLecteurPIC.Checked = True
        Me.optCBSolvabilite.Checked = True
        Me.optZebexDownload.Checked = True
        Me.optBiomSauveMain.Checked = True
        Me.updDepiler.Minimum = 1
        Me.spnNbCoinReturn.Minimum = 1
        Me.tmrScrut.Interval = 100
        Me.tmrMonnaie.Interval = 100
        Me.tmrRs232.Interval = 100
        Me.tmrPDA.Interval = 2000
        ' Gestionnaires sans clause Handles
        AddHandler Me.cmdMonnayeurReset.Click, AddressOf Me.cmdMonnayeurReset_Click
        AddHandler Me.cmdBilletReset.Click, AddressOf Me.cmdBilletReset_Click
        AddHandler Me.cmdCBOpen.Click, AddressOf Me.cmdOpenCB_Click
        AddHandler Me.cmdCBClose.Click, AddressOf Me.cmdCBClose_Click
        AddHandler Me.cmdAbandon.Click, AddressOf Me.cmdAbandon_Click
        AddHandler Me.cmdCBImprimer.Click, AddressOf Me.cmdCBImprimer_Click
        AddHandler Me.cmdOpenFileError.Click, AddressOf Me.cmdOpenFileError_Click
        AddHandler Me.cmdTG2460.Click, AddressOf Me.cmdTG2460_Click
        AddHandler Me.chkDepileCJContinu.CheckedChanged, AddressOf Me.chkDepileCJContinu_CheckedChanged
        AddHandler Me.cmdArreterDepileCj.Click, AddressOf Me.cmdArreterDepileCj_Click
        AddHandler Me.cmdAcces.Click, AddressOf Me.cmdAcces_Click
        AddHandler Me.cmdRetard.Click, AddressOf Me.cmdRetard_Click
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 680)
        Me.KeyPreview = True
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Verif2"
        Me.ResumeLayout(False)
    End Sub

End Class
