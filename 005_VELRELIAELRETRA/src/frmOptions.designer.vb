Partial Class frmOptions
    Inherits VELRELIA.Forms.PopupTS

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOptions))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Pour lancer LorbeVo plusieurs fois.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Message de confirmation lors de l'arrêt de LorbeVo.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo29 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Ne pas accepter les ordres inter-PC (PC utilisant LorbeVo).", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Lancer la configuration des options régionales de Windows.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo25 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Vérifier, à chaque lancement du logiciel, si une mise à jour est disponible sur internet." + Global.Microsoft.VisualBasic.ChrW(13) + Global.Microsoft.VisualBasic.ChrW(10) + "Si c'est le cas, proposer de l'installer", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo27 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo(resources.GetString("txtMdpMajNet.UltraToolTip"), Infragistics.Win.ToolTipImage.Default, "Mot de passe pour la mise à jour via Internet.", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo26 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Teste la connectivité du site de téléchargement VELRELIA.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo31 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Adresse IP de la machine où se trouve la base de données LorbeVo." + Global.Microsoft.VisualBasic.ChrW(13) + Global.Microsoft.VisualBasic.ChrW(10) + Global.Microsoft.VisualBasic.ChrW(13) + Global.Microsoft.VisualBasic.ChrW(10) + "Note :" + Global.Microsoft.VisualBasic.ChrW(13) + Global.Microsoft.VisualBasic.ChrW(10) + "Adresse IP local = 127.0.0.1", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Port IP de la machine où se trouve la base de données LorbeVo.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo23 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Test du bon fonctionnement du moteur de données.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim EditorButton1 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton
        Dim UltraToolTipInfo28 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Dossier commun sur le serveur pour permettre l'échange" + Global.Microsoft.VisualBasic.ChrW(13) + Global.Microsoft.VisualBasic.ChrW(10) + "de fichiers entre postes de travail utilisant Turbo-" & _
        "Self." + Global.Microsoft.VisualBasic.ChrW(13) + Global.Microsoft.VisualBasic.ChrW(10) + "exemple : F:\VELRELIA", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo20 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tous les filtres dans les Droits Constatés seront non accessibles et on ne tiendra p" & _
        "as compte des sélections qu'ils contiennent.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Lors de la saisie d'un nouvel encaissement, affiche la fenêtre proposant" + Global.Microsoft.VisualBasic.ChrW(13) + Global.Microsoft.VisualBasic.ChrW(10) + "de reprendre les info" & _
        "rmations des derniers encaissements saisis.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Affiche le filtre général dans la fiche d'un hôte.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Affiche la photo de la personne dans sa fiche", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Affiche une nouvelle astuce à chaque démarrage de LorbeVo.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Image en fond d'écran dans l'application LorbeVo.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Affiche une pendule dans la fiche des Hôtes.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Si vous ne sélectionnez pas cette option, les indivius " & Global.Microsoft.VisualBasic.ChrW(13) + Global.Microsoft.VisualBasic.ChrW(10) + "qui ont quitté  l'Établissement ne seront pas" & _
        " affichés.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo19 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Décochez cette case si vous utilisez du papier à entête pré-imprimé.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo21 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Le BE sera divisé en plusieurs éditions" + Global.Microsoft.VisualBasic.ChrW(13) + Global.Microsoft.VisualBasic.ChrW(10) + "si le nombre de lignes dépasse cette limite.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo24 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Décochez cette case si vous soulez imprimer directement" + Global.Microsoft.VisualBasic.ChrW(13) + Global.Microsoft.VisualBasic.ChrW(10) + "sans passer par la visualisation à l'écran. (d" & _
        "éconseillé)", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim EditorButton2 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Dossier par défaut pour enregistrer les fichiers des exportations.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo33 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Le numéro de titre et le numéro de dette" + Global.Microsoft.VisualBasic.ChrW(13) + Global.Microsoft.VisualBasic.ChrW(10) + "seront imprimés sur la facture sou la forme :" + Global.Microsoft.VisualBasic.ChrW(13) + Global.Microsoft.VisualBasic.ChrW(10) + "Code facture : [n° Titre]" & _
        " / [n° Dette]", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo32 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Le numéro de titre et le numéro de dette" + Global.Microsoft.VisualBasic.ChrW(13) + Global.Microsoft.VisualBasic.ChrW(10) + "seront imprimés sur la facture sou la forme :" + Global.Microsoft.VisualBasic.ChrW(13) + Global.Microsoft.VisualBasic.ChrW(10) + "Code facture : [n° Titre]" & _
        " / [n° Dette]", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo30 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Le numéro de titre et le numéro de dette" + Global.Microsoft.VisualBasic.ChrW(13) + Global.Microsoft.VisualBasic.ChrW(10) + "seront imprimés sur la facture sou la forme :" + Global.Microsoft.VisualBasic.ChrW(13) + Global.Microsoft.VisualBasic.ChrW(10) + "Code facture : [n° Titre]" & _
        " / [n° Dette]", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Le numéro de titre et le numéro de dette" + Global.Microsoft.VisualBasic.ChrW(13) + Global.Microsoft.VisualBasic.ChrW(10) + "seront imprimés sur la facture sou la forme :" + Global.Microsoft.VisualBasic.ChrW(13) + Global.Microsoft.VisualBasic.ChrW(10) + "Code facture : [n° Titre]" & _
        " / [n° Dette]", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo22 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Test du bon fonctionnement du moteur de données.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo34 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Mot de passe pour la mise à jour via Internet.", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo35 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Mot de passe pour la mise à jour via Internet.", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo36 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Mot de passe pour la mise à jour via Internet.", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim EditorButton3 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo(resources.GetString("txtCheminSauvegarde.UltraToolTip"), Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab(True)
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Me.tabPageGeneral = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.grpEnvironnement = New Infragistics.Win.Misc.UltraGroupBox
        Me.chkMultiInstance = New System.Windows.Forms.CheckBox
        Me.lblTitreLangue = New System.Windows.Forms.Label
        Me.chkConfirmQuitter = New System.Windows.Forms.CheckBox
        Me.chkBlocOrderPcDistant = New System.Windows.Forms.CheckBox
        Me.cboLangue = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.grpParamRegionaux = New Infragistics.Win.Misc.UltraGroupBox
        Me.cmdParametresRegionaux = New Infragistics.Win.Misc.UltraButton
        Me.lblTitreSymboleMonetaire = New System.Windows.Forms.Label
        Me.lblSymboleMonetaire = New System.Windows.Forms.Label
        Me.lblFormatHeure = New System.Windows.Forms.Label
        Me.lblTitreFormatHeure = New System.Windows.Forms.Label
        Me.lblFormatDate = New System.Windows.Forms.Label
        Me.lblTitreFormatDate = New System.Windows.Forms.Label
        Me.lblLangue = New System.Windows.Forms.Label
        Me.lblTitreParamLangue = New System.Windows.Forms.Label
        Me.lblMilliers = New System.Windows.Forms.Label
        Me.lblTitreParamMilliers = New System.Windows.Forms.Label
        Me.lblDecimal = New System.Windows.Forms.Label
        Me.lblTitreDecimal = New System.Windows.Forms.Label
        Me.grpInternet = New Infragistics.Win.Misc.UltraGroupBox
        Me.chkCheckUpdateInternet = New System.Windows.Forms.CheckBox
        Me.txtMdpMajNet = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblTitreMdpMajNet = New System.Windows.Forms.Label
        Me.cmdTestMajNet = New Infragistics.Win.Misc.UltraButton
        Me.grpBDD = New Infragistics.Win.Misc.UltraGroupBox
        Me.txtIpServerBDD = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.lblTitreIpServerBDD = New System.Windows.Forms.Label
        Me.lblTitrePortServerBDD = New System.Windows.Forms.Label
        Me.txtPortServerBDD = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.cmdTestConnexion = New Infragistics.Win.Misc.UltraButton
        Me.grpReseau = New Infragistics.Win.Misc.UltraGroupBox
        Me.txtCheminReseau = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblTitreCheminReseau = New System.Windows.Forms.Label
        Me.tabPageAffichage = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.grpAffichage = New Infragistics.Win.Misc.UltraGroupBox
        Me.chkDesactiverTousLesFiltresElretra = New System.Windows.Forms.CheckBox
        Me.chkVisuLastEncaissEncaisser = New System.Windows.Forms.CheckBox
        Me.chkVisuFiltreGeneral = New System.Windows.Forms.CheckBox
        Me.chkVisuPhoto = New System.Windows.Forms.CheckBox
        Me.lblTitreFondEcran = New System.Windows.Forms.Label
        Me.chkAstuceStart = New System.Windows.Forms.CheckBox
        Me.cboFondEcran = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.chkVisuPendule = New System.Windows.Forms.CheckBox
        Me.chkVisuDivisionSortante = New System.Windows.Forms.CheckBox
        Me.tabPageEditions = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.grpEdition = New Infragistics.Win.Misc.UltraGroupBox
        Me.chkEntete = New System.Windows.Forms.CheckBox
        Me.txtMaxBE = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.chkVisuEtat = New System.Windows.Forms.CheckBox
        Me.lblTitreMaxBE = New System.Windows.Forms.Label
        Me.lblTitreCheminExport = New System.Windows.Forms.Label
        Me.txtCheminExport = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.tabPageRolmre = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.chkRolmre = New System.Windows.Forms.CheckBox
        Me.grpRolmre = New System.Windows.Forms.GroupBox
        Me.txtRolmreNumTitre = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblTitreRolmreNumTitre = New System.Windows.Forms.Label
        Me.txtRolmreNumPremiereDette = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblTitreRolmreNumPremiereDette = New System.Windows.Forms.Label
        Me.txtRolmreNumRole = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblTitreRolmreNumRole = New System.Windows.Forms.Label
        Me.txtRolmreCodeRecette = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblTitreRolmreCodeRecette = New System.Windows.Forms.Label
        Me.txtRolmreNatureRole = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.lblTitreRolmreNatureRole = New System.Windows.Forms.Label
        Me.txtRolmreCodeCollectivite = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblTitreRolmreCodeCollectivite = New System.Windows.Forms.Label
        Me.txtRolmreImputation = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblTitreRolmreImputation = New System.Windows.Forms.Label
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.grpSvgBDD = New Infragistics.Win.Misc.UltraGroupBox
        Me.grpUserSvgBdd = New Infragistics.Win.Misc.UltraGroupBox
        Me.cmdTesterSauvegardeUser = New Infragistics.Win.Misc.UltraButton
        Me.txtSauvegardeUser = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtSauvegardeDomain = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.txtSauvegardePwd = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.Label19 = New System.Windows.Forms.Label
        Me.txtSaveAutoLocalHeure = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.txtCheminSauvegarde = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.chkSaveAutoLocal = New System.Windows.Forms.CheckBox
        Me.lblTitreCheminSauvegarde = New System.Windows.Forms.Label
        Me.tabOptions = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.tabSharedOptions = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.ErrorProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.cmdOk = New VELRELIA.ControlsLook.TS_BoutonOk
        Me.cmdAnnuler = New VELRELIA.ControlsLook.TS_BoutonAnnuler
        Me.ToolTip = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.tabPageGeneral.SuspendLayout()
        CType(Me.grpEnvironnement, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpEnvironnement.SuspendLayout()
        CType(Me.cboLangue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpParamRegionaux, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpParamRegionaux.SuspendLayout()
        CType(Me.grpInternet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpInternet.SuspendLayout()
        CType(Me.txtMdpMajNet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpBDD, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpBDD.SuspendLayout()
        CType(Me.txtPortServerBDD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpReseau, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpReseau.SuspendLayout()
        CType(Me.txtCheminReseau, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageAffichage.SuspendLayout()
        CType(Me.grpAffichage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAffichage.SuspendLayout()
        CType(Me.cboFondEcran, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageEditions.SuspendLayout()
        CType(Me.grpEdition, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpEdition.SuspendLayout()
        CType(Me.txtMaxBE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCheminExport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageRolmre.SuspendLayout()
        Me.grpRolmre.SuspendLayout()
        CType(Me.txtRolmreNumTitre, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRolmreNumPremiereDette, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRolmreNumRole, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRolmreCodeRecette, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRolmreCodeCollectivite, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRolmreImputation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.grpSvgBDD, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSvgBDD.SuspendLayout()
        CType(Me.grpUserSvgBdd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpUserSvgBdd.SuspendLayout()
        CType(Me.txtSauvegardeUser, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSauvegardeDomain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSauvegardePwd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCheminSauvegarde, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabOptions.SuspendLayout()
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tabPageGeneral
        '
        Me.tabPageGeneral.Controls.Add(Me.grpEnvironnement)
        Me.tabPageGeneral.Controls.Add(Me.grpInternet)
        Me.tabPageGeneral.Controls.Add(Me.grpBDD)
        Me.tabPageGeneral.Controls.Add(Me.grpReseau)
        Me.tabPageGeneral.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageGeneral.Name = "tabPageGeneral"
        Me.tabPageGeneral.Size = New System.Drawing.Size(615, 521)
        '
        'grpEnvironnement
        '
        Appearance1.BackColor = System.Drawing.Color.Transparent
        Me.grpEnvironnement.Appearance = Appearance1
        Me.grpEnvironnement.Controls.Add(Me.chkMultiInstance)
        Me.grpEnvironnement.Controls.Add(Me.lblTitreLangue)
        Me.grpEnvironnement.Controls.Add(Me.chkConfirmQuitter)
        Me.grpEnvironnement.Controls.Add(Me.chkBlocOrderPcDistant)
        Me.grpEnvironnement.Controls.Add(Me.cboLangue)
        Me.grpEnvironnement.Controls.Add(Me.grpParamRegionaux)
        Appearance3.ForeColor = System.Drawing.Color.Blue
        Appearance3.ForeColorDisabled = System.Drawing.Color.Blue
        Me.grpEnvironnement.HeaderAppearance = Appearance3
        Me.grpEnvironnement.Location = New System.Drawing.Point(23, 284)
        Me.grpEnvironnement.Name = "grpEnvironnement"
        Me.grpEnvironnement.Size = New System.Drawing.Size(469, 228)
        Me.grpEnvironnement.TabIndex = 4
        Me.grpEnvironnement.Text = "Environnement"
        '
        'chkMultiInstance
        '
        Me.chkMultiInstance.BackColor = System.Drawing.Color.Transparent
        Me.chkMultiInstance.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMultiInstance.Location = New System.Drawing.Point(20, 24)
        Me.chkMultiInstance.Name = "chkMultiInstance"
        Me.chkMultiInstance.Size = New System.Drawing.Size(311, 17)
        Me.chkMultiInstance.TabIndex = 1
        Me.chkMultiInstance.Text = "Pouvoir lancer plusieurs instances du logiciel"
        UltraToolTipInfo4.ToolTipText = "Pour lancer LorbeVo plusieurs fois."
        Me.ToolTip.SetUltraToolTip(Me.chkMultiInstance, UltraToolTipInfo4)
        Me.chkMultiInstance.UseVisualStyleBackColor = False
        '
        'lblTitreLangue
        '
        Me.lblTitreLangue.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreLangue.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreLangue.Location = New System.Drawing.Point(338, 109)
        Me.lblTitreLangue.Name = "lblTitreLangue"
        Me.lblTitreLangue.Size = New System.Drawing.Size(48, 16)
        Me.lblTitreLangue.TabIndex = 0
        Me.lblTitreLangue.Text = "Langue"
        Me.lblTitreLangue.Visible = False
        '
        'chkConfirmQuitter
        '
        Me.chkConfirmQuitter.BackColor = System.Drawing.Color.Transparent
        Me.chkConfirmQuitter.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkConfirmQuitter.Location = New System.Drawing.Point(20, 41)
        Me.chkConfirmQuitter.Name = "chkConfirmQuitter"
        Me.chkConfirmQuitter.Size = New System.Drawing.Size(239, 17)
        Me.chkConfirmQuitter.TabIndex = 2
        Me.chkConfirmQuitter.Text = "Confirmer l'arrêt de l'application"
        UltraToolTipInfo5.ToolTipText = "Message de confirmation lors de l'arrêt de LorbeVo."
        Me.ToolTip.SetUltraToolTip(Me.chkConfirmQuitter, UltraToolTipInfo5)
        Me.chkConfirmQuitter.UseVisualStyleBackColor = False
        '
        'chkBlocOrderPcDistant
        '
        Me.chkBlocOrderPcDistant.BackColor = System.Drawing.Color.Transparent
        Me.chkBlocOrderPcDistant.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBlocOrderPcDistant.Location = New System.Drawing.Point(20, 58)
        Me.chkBlocOrderPcDistant.Name = "chkBlocOrderPcDistant"
        Me.chkBlocOrderPcDistant.Size = New System.Drawing.Size(303, 18)
        Me.chkBlocOrderPcDistant.TabIndex = 3
        Me.chkBlocOrderPcDistant.Text = "Bloquer les ordres provenant des PC distants"
        UltraToolTipInfo29.ToolTipText = "Ne pas accepter les ordres inter-PC (PC utilisant LorbeVo)."
        Me.ToolTip.SetUltraToolTip(Me.chkBlocOrderPcDistant, UltraToolTipInfo29)
        Me.chkBlocOrderPcDistant.UseVisualStyleBackColor = False
        '
        'cboLangue
        '
        Appearance4.BackColor = System.Drawing.SystemColors.Window
        Appearance4.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance4.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance4.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboLangue.Appearance = Appearance4
        Me.cboLangue.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboLangue.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboLangue.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Standard
        Me.cboLangue.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboLangue.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboLangue.Location = New System.Drawing.Point(341, 127)
        Me.cboLangue.Name = "cboLangue"
        Me.cboLangue.Size = New System.Drawing.Size(121, 23)
        Me.cboLangue.TabIndex = 6
        Me.cboLangue.Visible = False
        '
        'grpParamRegionaux
        '
        Me.grpParamRegionaux.BackColorInternal = System.Drawing.Color.Transparent
        Me.grpParamRegionaux.Controls.Add(Me.cmdParametresRegionaux)
        Me.grpParamRegionaux.Controls.Add(Me.lblTitreSymboleMonetaire)
        Me.grpParamRegionaux.Controls.Add(Me.lblSymboleMonetaire)
        Me.grpParamRegionaux.Controls.Add(Me.lblFormatHeure)
        Me.grpParamRegionaux.Controls.Add(Me.lblTitreFormatHeure)
        Me.grpParamRegionaux.Controls.Add(Me.lblFormatDate)
        Me.grpParamRegionaux.Controls.Add(Me.lblTitreFormatDate)
        Me.grpParamRegionaux.Controls.Add(Me.lblLangue)
        Me.grpParamRegionaux.Controls.Add(Me.lblTitreParamLangue)
        Me.grpParamRegionaux.Controls.Add(Me.lblMilliers)
        Me.grpParamRegionaux.Controls.Add(Me.lblTitreParamMilliers)
        Me.grpParamRegionaux.Controls.Add(Me.lblDecimal)
        Me.grpParamRegionaux.Controls.Add(Me.lblTitreDecimal)
        Me.grpParamRegionaux.Location = New System.Drawing.Point(20, 104)
        Me.grpParamRegionaux.Name = "grpParamRegionaux"
        Me.grpParamRegionaux.Size = New System.Drawing.Size(311, 113)
        Me.grpParamRegionaux.TabIndex = 5
        Me.grpParamRegionaux.Text = "Paramètres Régionaux"
        '
        'cmdParametresRegionaux
        '
        Me.cmdParametresRegionaux.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdParametresRegionaux.Location = New System.Drawing.Point(236, 83)
        Me.cmdParametresRegionaux.Name = "cmdParametresRegionaux"
        Me.cmdParametresRegionaux.Size = New System.Drawing.Size(67, 22)
        Me.cmdParametresRegionaux.TabIndex = 1
        Me.cmdParametresRegionaux.Text = "Configurer"
        UltraToolTipInfo12.ToolTipText = "Lancer la configuration des options régionales de Windows."
        Me.ToolTip.SetUltraToolTip(Me.cmdParametresRegionaux, UltraToolTipInfo12)
        '
        'lblTitreSymboleMonetaire
        '
        Me.lblTitreSymboleMonetaire.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreSymboleMonetaire.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreSymboleMonetaire.Location = New System.Drawing.Point(11, 89)
        Me.lblTitreSymboleMonetaire.Name = "lblTitreSymboleMonetaire"
        Me.lblTitreSymboleMonetaire.Size = New System.Drawing.Size(128, 16)
        Me.lblTitreSymboleMonetaire.TabIndex = 0
        Me.lblTitreSymboleMonetaire.Text = "Symbole monétaire"
        '
        'lblSymboleMonetaire
        '
        Me.lblSymboleMonetaire.BackColor = System.Drawing.Color.Transparent
        Me.lblSymboleMonetaire.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSymboleMonetaire.Location = New System.Drawing.Point(141, 89)
        Me.lblSymboleMonetaire.Name = "lblSymboleMonetaire"
        Me.lblSymboleMonetaire.Size = New System.Drawing.Size(138, 16)
        Me.lblSymboleMonetaire.TabIndex = 0
        Me.lblSymboleMonetaire.Text = "..."
        '
        'lblFormatHeure
        '
        Me.lblFormatHeure.BackColor = System.Drawing.Color.Transparent
        Me.lblFormatHeure.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFormatHeure.Location = New System.Drawing.Point(141, 75)
        Me.lblFormatHeure.Name = "lblFormatHeure"
        Me.lblFormatHeure.Size = New System.Drawing.Size(138, 16)
        Me.lblFormatHeure.TabIndex = 0
        Me.lblFormatHeure.Text = "..."
        '
        'lblTitreFormatHeure
        '
        Me.lblTitreFormatHeure.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreFormatHeure.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreFormatHeure.Location = New System.Drawing.Point(11, 75)
        Me.lblTitreFormatHeure.Name = "lblTitreFormatHeure"
        Me.lblTitreFormatHeure.Size = New System.Drawing.Size(138, 16)
        Me.lblTitreFormatHeure.TabIndex = 0
        Me.lblTitreFormatHeure.Text = "Format heure"
        '
        'lblFormatDate
        '
        Me.lblFormatDate.BackColor = System.Drawing.Color.Transparent
        Me.lblFormatDate.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFormatDate.Location = New System.Drawing.Point(141, 61)
        Me.lblFormatDate.Name = "lblFormatDate"
        Me.lblFormatDate.Size = New System.Drawing.Size(138, 16)
        Me.lblFormatDate.TabIndex = 0
        Me.lblFormatDate.Text = "..."
        '
        'lblTitreFormatDate
        '
        Me.lblTitreFormatDate.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreFormatDate.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreFormatDate.Location = New System.Drawing.Point(11, 61)
        Me.lblTitreFormatDate.Name = "lblTitreFormatDate"
        Me.lblTitreFormatDate.Size = New System.Drawing.Size(138, 16)
        Me.lblTitreFormatDate.TabIndex = 0
        Me.lblTitreFormatDate.Text = "Format date"
        '
        'lblLangue
        '
        Me.lblLangue.BackColor = System.Drawing.Color.Transparent
        Me.lblLangue.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLangue.Location = New System.Drawing.Point(141, 47)
        Me.lblLangue.Name = "lblLangue"
        Me.lblLangue.Size = New System.Drawing.Size(138, 16)
        Me.lblLangue.TabIndex = 0
        Me.lblLangue.Text = "..."
        '
        'lblTitreParamLangue
        '
        Me.lblTitreParamLangue.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreParamLangue.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreParamLangue.Location = New System.Drawing.Point(11, 47)
        Me.lblTitreParamLangue.Name = "lblTitreParamLangue"
        Me.lblTitreParamLangue.Size = New System.Drawing.Size(138, 16)
        Me.lblTitreParamLangue.TabIndex = 0
        Me.lblTitreParamLangue.Text = "Langue"
        '
        'lblMilliers
        '
        Me.lblMilliers.BackColor = System.Drawing.Color.Transparent
        Me.lblMilliers.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMilliers.Location = New System.Drawing.Point(141, 33)
        Me.lblMilliers.Name = "lblMilliers"
        Me.lblMilliers.Size = New System.Drawing.Size(138, 16)
        Me.lblMilliers.TabIndex = 0
        Me.lblMilliers.Text = "..."
        '
        'lblTitreParamMilliers
        '
        Me.lblTitreParamMilliers.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreParamMilliers.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreParamMilliers.Location = New System.Drawing.Point(11, 33)
        Me.lblTitreParamMilliers.Name = "lblTitreParamMilliers"
        Me.lblTitreParamMilliers.Size = New System.Drawing.Size(138, 16)
        Me.lblTitreParamMilliers.TabIndex = 0
        Me.lblTitreParamMilliers.Text = "Séparateur milliers"
        '
        'lblDecimal
        '
        Me.lblDecimal.BackColor = System.Drawing.Color.Transparent
        Me.lblDecimal.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDecimal.Location = New System.Drawing.Point(141, 19)
        Me.lblDecimal.Name = "lblDecimal"
        Me.lblDecimal.Size = New System.Drawing.Size(138, 16)
        Me.lblDecimal.TabIndex = 0
        Me.lblDecimal.Text = "..."
        '
        'lblTitreDecimal
        '
        Me.lblTitreDecimal.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreDecimal.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreDecimal.Location = New System.Drawing.Point(11, 19)
        Me.lblTitreDecimal.Name = "lblTitreDecimal"
        Me.lblTitreDecimal.Size = New System.Drawing.Size(138, 16)
        Me.lblTitreDecimal.TabIndex = 0
        Me.lblTitreDecimal.Text = "Séparateur décimal"
        '
        'grpInternet
        '
        Appearance5.BackColor = System.Drawing.Color.Transparent
        Me.grpInternet.Appearance = Appearance5
        Me.grpInternet.Controls.Add(Me.chkCheckUpdateInternet)
        Me.grpInternet.Controls.Add(Me.txtMdpMajNet)
        Me.grpInternet.Controls.Add(Me.lblTitreMdpMajNet)
        Me.grpInternet.Controls.Add(Me.cmdTestMajNet)
        Appearance6.ForeColor = System.Drawing.Color.Blue
        Appearance6.ForeColorDisabled = System.Drawing.Color.Blue
        Me.grpInternet.HeaderAppearance = Appearance6
        Me.grpInternet.Location = New System.Drawing.Point(23, 205)
        Me.grpInternet.Name = "grpInternet"
        Me.grpInternet.Size = New System.Drawing.Size(469, 73)
        Me.grpInternet.TabIndex = 3
        Me.grpInternet.Text = "Mise à jour par Internet"
        '
        'chkCheckUpdateInternet
        '
        Me.chkCheckUpdateInternet.BackColor = System.Drawing.Color.Transparent
        Me.chkCheckUpdateInternet.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCheckUpdateInternet.Location = New System.Drawing.Point(20, 47)
        Me.chkCheckUpdateInternet.Name = "chkCheckUpdateInternet"
        Me.chkCheckUpdateInternet.Size = New System.Drawing.Size(437, 17)
        Me.chkCheckUpdateInternet.TabIndex = 5
        Me.chkCheckUpdateInternet.Text = "Avertir en cas de mise à jour disponible sur internet"
        UltraToolTipInfo25.ToolTipText = "Vérifier, à chaque lancement du logiciel, si une mise à jour est disponible sur i" & _
            "nternet." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Si c'est le cas, p" & _
            "roposer de l'installer"
        Me.ToolTip.SetUltraToolTip(Me.chkCheckUpdateInternet, UltraToolTipInfo25)
        Me.chkCheckUpdateInternet.UseVisualStyleBackColor = False
        '
        'txtMdpMajNet
        '
        Me.txtMdpMajNet.Location = New System.Drawing.Point(96, 19)
        Me.txtMdpMajNet.Name = "txtMdpMajNet"
        Me.txtMdpMajNet.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtMdpMajNet.Size = New System.Drawing.Size(213, 22)
        Me.txtMdpMajNet.TabIndex = 1
        UltraToolTipInfo27.ToolTipText = resources.GetString("UltraToolTipInfo27.ToolTipText")
        UltraToolTipInfo27.ToolTipTitle = "Mot de passe pour la mise à jour via Internet."
        Me.ToolTip.SetUltraToolTip(Me.txtMdpMajNet, UltraToolTipInfo27)
        '
        'lblTitreMdpMajNet
        '
        Me.lblTitreMdpMajNet.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreMdpMajNet.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreMdpMajNet.Location = New System.Drawing.Point(12, 23)
        Me.lblTitreMdpMajNet.Name = "lblTitreMdpMajNet"
        Me.lblTitreMdpMajNet.Size = New System.Drawing.Size(82, 20)
        Me.lblTitreMdpMajNet.TabIndex = 0
        Me.lblTitreMdpMajNet.Text = "Mot de passe"
        '
        'cmdTestMajNet
        '
        Me.cmdTestMajNet.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTestMajNet.Location = New System.Drawing.Point(342, 17)
        Me.cmdTestMajNet.Name = "cmdTestMajNet"
        Me.cmdTestMajNet.Size = New System.Drawing.Size(115, 24)
        Me.cmdTestMajNet.TabIndex = 2
        Me.cmdTestMajNet.Text = "Tester la connexion"
        UltraToolTipInfo26.ToolTipText = "Teste la connectivité du site de téléchargement VELRELIA."
        Me.ToolTip.SetUltraToolTip(Me.cmdTestMajNet, UltraToolTipInfo26)
        '
        'grpBDD
        '
        Appearance7.BackColor = System.Drawing.Color.Transparent
        Me.grpBDD.Appearance = Appearance7
        Me.grpBDD.Controls.Add(Me.txtIpServerBDD)
        Me.grpBDD.Controls.Add(Me.lblTitreIpServerBDD)
        Me.grpBDD.Controls.Add(Me.lblTitrePortServerBDD)
        Me.grpBDD.Controls.Add(Me.txtPortServerBDD)
        Me.grpBDD.Controls.Add(Me.cmdTestConnexion)
        Appearance10.ForeColor = System.Drawing.Color.Blue
        Appearance10.ForeColorDisabled = System.Drawing.Color.Blue
        Me.grpBDD.HeaderAppearance = Appearance10
        Me.grpBDD.Location = New System.Drawing.Point(23, 110)
        Me.grpBDD.Name = "grpBDD"
        Me.grpBDD.Size = New System.Drawing.Size(469, 77)
        Me.grpBDD.TabIndex = 2
        Me.grpBDD.Text = "Serveur Base de données"
        '
        'txtIpServerBDD
        '
        Appearance8.BackColor = System.Drawing.SystemColors.Window
        Appearance8.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance8.FontData.Name = "Verdana"
        Appearance8.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance8.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtIpServerBDD.Appearance = Appearance8
        Me.txtIpServerBDD.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.[String]
        Me.txtIpServerBDD.InputMask = "#99.#99.#99.#99"
        Me.txtIpServerBDD.Location = New System.Drawing.Point(96, 21)
        Me.txtIpServerBDD.Name = "txtIpServerBDD"
        Me.txtIpServerBDD.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtIpServerBDD.Size = New System.Drawing.Size(111, 21)
        Me.txtIpServerBDD.TabIndex = 1
        Me.txtIpServerBDD.Text = "..."
        UltraToolTipInfo31.ToolTipText = "Adresse IP de la machine où se trouve la base de données LorbeVo." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Note :" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Adresse IP local = 127.0.0.1"
        Me.ToolTip.SetUltraToolTip(Me.txtIpServerBDD, UltraToolTipInfo31)
        '
        'lblTitreIpServerBDD
        '
        Me.lblTitreIpServerBDD.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreIpServerBDD.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreIpServerBDD.Location = New System.Drawing.Point(19, 25)
        Me.lblTitreIpServerBDD.Name = "lblTitreIpServerBDD"
        Me.lblTitreIpServerBDD.Size = New System.Drawing.Size(70, 16)
        Me.lblTitreIpServerBDD.TabIndex = 0
        Me.lblTitreIpServerBDD.Text = "Adresse IP"
        '
        'lblTitrePortServerBDD
        '
        Me.lblTitrePortServerBDD.BackColor = System.Drawing.Color.Transparent
        Me.lblTitrePortServerBDD.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitrePortServerBDD.Location = New System.Drawing.Point(220, 25)
        Me.lblTitrePortServerBDD.Name = "lblTitrePortServerBDD"
        Me.lblTitrePortServerBDD.Size = New System.Drawing.Size(33, 16)
        Me.lblTitrePortServerBDD.TabIndex = 0
        Me.lblTitrePortServerBDD.Text = "Port"
        '
        'txtPortServerBDD
        '
        Appearance9.BackColor = System.Drawing.SystemColors.Window
        Appearance9.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance9.FontData.Name = "Verdana"
        Appearance9.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance9.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtPortServerBDD.Appearance = Appearance9
        Me.txtPortServerBDD.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Office2003
        Me.txtPortServerBDD.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPortServerBDD.Location = New System.Drawing.Point(254, 19)
        Me.txtPortServerBDD.MaskInput = "nnnnn"
        Me.txtPortServerBDD.MaxValue = 65535
        Me.txtPortServerBDD.MinValue = 1
        Me.txtPortServerBDD.Name = "txtPortServerBDD"
        Me.txtPortServerBDD.NullText = "0"
        Me.txtPortServerBDD.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtPortServerBDD.Size = New System.Drawing.Size(51, 22)
        Me.txtPortServerBDD.TabIndex = 2
        UltraToolTipInfo2.ToolTipText = "Port IP de la machine où se trouve la base de données LorbeVo."
        Me.ToolTip.SetUltraToolTip(Me.txtPortServerBDD, UltraToolTipInfo2)
        '
        'cmdTestConnexion
        '
        Me.cmdTestConnexion.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTestConnexion.Location = New System.Drawing.Point(342, 19)
        Me.cmdTestConnexion.Name = "cmdTestConnexion"
        Me.cmdTestConnexion.Size = New System.Drawing.Size(115, 24)
        Me.cmdTestConnexion.TabIndex = 3
        Me.cmdTestConnexion.Text = "Tester la connexion"
        UltraToolTipInfo23.ToolTipText = "Test du bon fonctionnement du moteur de données."
        Me.ToolTip.SetUltraToolTip(Me.cmdTestConnexion, UltraToolTipInfo23)
        '
        'grpReseau
        '
        Appearance11.BackColor = System.Drawing.Color.Transparent
        Me.grpReseau.Appearance = Appearance11
        Me.grpReseau.Controls.Add(Me.txtCheminReseau)
        Me.grpReseau.Controls.Add(Me.lblTitreCheminReseau)
        Appearance12.ForeColor = System.Drawing.Color.Blue
        Appearance12.ForeColorDisabled = System.Drawing.Color.Blue
        Me.grpReseau.HeaderAppearance = Appearance12
        Me.grpReseau.Location = New System.Drawing.Point(23, 25)
        Me.grpReseau.Name = "grpReseau"
        Me.grpReseau.Size = New System.Drawing.Size(469, 69)
        Me.grpReseau.TabIndex = 1
        Me.grpReseau.Text = "Echanges de fichiers"
        '
        'txtCheminReseau
        '
        Appearance13.BackColor = System.Drawing.SystemColors.Window
        Appearance13.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance13.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance13.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtCheminReseau.Appearance = Appearance13
        Me.txtCheminReseau.BackColor = System.Drawing.SystemColors.Window
        EditorButton1.AccessibleDescription = "Parcourrir"
        EditorButton1.AccessibleName = "Parcourrir"
        EditorButton1.ButtonStyle = Infragistics.Win.UIElementButtonStyle.VisualStudio2005Button
        EditorButton1.Text = "..."
        Me.txtCheminReseau.ButtonsRight.Add(EditorButton1)
        Me.txtCheminReseau.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCheminReseau.Location = New System.Drawing.Point(210, 25)
        Me.txtCheminReseau.Name = "txtCheminReseau"
        Me.txtCheminReseau.Size = New System.Drawing.Size(247, 22)
        Me.txtCheminReseau.TabIndex = 1
        UltraToolTipInfo28.ToolTipText = "Dossier commun sur le serveur pour permettre l'échange" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "de fichiers entre postes de" & _
            " travail utilisant LorbeVo." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "exemple : F:\VELRELIA"
        Me.ToolTip.SetUltraToolTip(Me.txtCheminReseau, UltraToolTipInfo28)
        '
        'lblTitreCheminReseau
        '
        Me.lblTitreCheminReseau.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreCheminReseau.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreCheminReseau.Location = New System.Drawing.Point(24, 23)
        Me.lblTitreCheminReseau.Name = "lblTitreCheminReseau"
        Me.lblTitreCheminReseau.Size = New System.Drawing.Size(186, 28)
        Me.lblTitreCheminReseau.TabIndex = 0
        Me.lblTitreCheminReseau.Text = "Chemin commun sur le réseau pour l'échange de fichiers"
        '
        'tabPageAffichage
        '
        Me.tabPageAffichage.Controls.Add(Me.grpAffichage)
        Me.tabPageAffichage.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabPageAffichage.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageAffichage.Name = "tabPageAffichage"
        Me.tabPageAffichage.Size = New System.Drawing.Size(615, 521)
        '
        'grpAffichage
        '
        Appearance14.BackColor = System.Drawing.Color.Transparent
        Me.grpAffichage.Appearance = Appearance14
        Me.grpAffichage.Controls.Add(Me.chkDesactiverTousLesFiltresElretra)
        Me.grpAffichage.Controls.Add(Me.chkVisuLastEncaissEncaisser)
        Me.grpAffichage.Controls.Add(Me.chkVisuFiltreGeneral)
        Me.grpAffichage.Controls.Add(Me.chkVisuPhoto)
        Me.grpAffichage.Controls.Add(Me.lblTitreFondEcran)
        Me.grpAffichage.Controls.Add(Me.chkAstuceStart)
        Me.grpAffichage.Controls.Add(Me.cboFondEcran)
        Me.grpAffichage.Controls.Add(Me.chkVisuPendule)
        Me.grpAffichage.Controls.Add(Me.chkVisuDivisionSortante)
        Appearance18.ForeColor = System.Drawing.Color.Blue
        Appearance18.ForeColorDisabled = System.Drawing.Color.Blue
        Me.grpAffichage.HeaderAppearance = Appearance18
        Me.grpAffichage.Location = New System.Drawing.Point(23, 15)
        Me.grpAffichage.Name = "grpAffichage"
        Me.grpAffichage.Size = New System.Drawing.Size(469, 217)
        Me.grpAffichage.TabIndex = 1
        Me.grpAffichage.Text = "Options d'affichage"
        '
        'chkDesactiverTousLesFiltresElretra
        '
        Me.chkDesactiverTousLesFiltresElretra.BackColor = System.Drawing.Color.Transparent
        Me.chkDesactiverTousLesFiltresElretra.Location = New System.Drawing.Point(28, 188)
        Me.chkDesactiverTousLesFiltresElretra.Name = "chkDesactiverTousLesFiltresElretra"
        Me.chkDesactiverTousLesFiltresElretra.Size = New System.Drawing.Size(408, 18)
        Me.chkDesactiverTousLesFiltresElretra.TabIndex = 12
        Me.chkDesactiverTousLesFiltresElretra.Text = "Désactiver TOUS les filtres dans les Droits Constatés"
        UltraToolTipInfo20.ToolTipText = "Tous les filtres dans les Droits Constatés seront non accessibles et on ne tiend" & _
            "ra pas compte des sélections qu'ils contiennent."
        Me.ToolTip.SetUltraToolTip(Me.chkDesactiverTousLesFiltresElretra, UltraToolTipInfo20)
        Me.chkDesactiverTousLesFiltresElretra.UseVisualStyleBackColor = False
        '
        'chkVisuLastEncaissEncaisser
        '
        Me.chkVisuLastEncaissEncaisser.BackColor = System.Drawing.Color.Transparent
        Me.chkVisuLastEncaissEncaisser.Location = New System.Drawing.Point(28, 124)
        Me.chkVisuLastEncaissEncaisser.Name = "chkVisuLastEncaissEncaisser"
        Me.chkVisuLastEncaissEncaisser.Size = New System.Drawing.Size(408, 18)
        Me.chkVisuLastEncaissEncaisser.TabIndex = 11
        Me.chkVisuLastEncaissEncaisser.Text = "Afficher la sélection de reprise des infos d'un ancien encaissement"
        UltraToolTipInfo18.ToolTipText = "Lors de la saisie d'un nouvel encaissement, affiche la fenêtre proposant" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "de reprendre les infor" & _
            "mations des derniers encaissements saisis."
        Me.ToolTip.SetUltraToolTip(Me.chkVisuLastEncaissEncaisser, UltraToolTipInfo18)
        Me.chkVisuLastEncaissEncaisser.UseVisualStyleBackColor = False
        '
        'chkVisuFiltreGeneral
        '
        Me.chkVisuFiltreGeneral.BackColor = System.Drawing.Color.Transparent
        Me.chkVisuFiltreGeneral.Location = New System.Drawing.Point(28, 105)
        Me.chkVisuFiltreGeneral.Name = "chkVisuFiltreGeneral"
        Me.chkVisuFiltreGeneral.Size = New System.Drawing.Size(264, 18)
        Me.chkVisuFiltreGeneral.TabIndex = 4
        Me.chkVisuFiltreGeneral.Text = "Afficher le filtre général"
        UltraToolTipInfo15.ToolTipText = "Affiche le filtre général dans la fiche d'un hôte."
        Me.ToolTip.SetUltraToolTip(Me.chkVisuFiltreGeneral, UltraToolTipInfo15)
        Me.chkVisuFiltreGeneral.UseVisualStyleBackColor = False
        '
        'chkVisuPhoto
        '
        Me.chkVisuPhoto.BackColor = System.Drawing.Color.Transparent
        Me.chkVisuPhoto.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkVisuPhoto.Location = New System.Drawing.Point(28, 29)
        Me.chkVisuPhoto.Name = "chkVisuPhoto"
        Me.chkVisuPhoto.Size = New System.Drawing.Size(208, 18)
        Me.chkVisuPhoto.TabIndex = 0
        Me.chkVisuPhoto.Text = "Afficher les photos des Hôtes"
        UltraToolTipInfo13.ToolTipText = "Affiche la photo de la personne dans sa fiche"
        Me.ToolTip.SetUltraToolTip(Me.chkVisuPhoto, UltraToolTipInfo13)
        Me.chkVisuPhoto.UseVisualStyleBackColor = False
        '
        'lblTitreFondEcran
        '
        Me.lblTitreFondEcran.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreFondEcran.Location = New System.Drawing.Point(25, 153)
        Me.lblTitreFondEcran.Name = "lblTitreFondEcran"
        Me.lblTitreFondEcran.Size = New System.Drawing.Size(147, 17)
        Me.lblTitreFondEcran.TabIndex = 5
        Me.lblTitreFondEcran.Text = "Image en fond d'écran"
        '
        'chkAstuceStart
        '
        Me.chkAstuceStart.BackColor = System.Drawing.Color.Transparent
        Me.chkAstuceStart.Location = New System.Drawing.Point(28, 67)
        Me.chkAstuceStart.Name = "chkAstuceStart"
        Me.chkAstuceStart.Size = New System.Drawing.Size(264, 18)
        Me.chkAstuceStart.TabIndex = 2
        Me.chkAstuceStart.Text = "Afficher les astuces au démarrage"
        UltraToolTipInfo14.ToolTipText = "Affiche une nouvelle astuce à chaque démarrage de LorbeVo."
        Me.ToolTip.SetUltraToolTip(Me.chkAstuceStart, UltraToolTipInfo14)
        Me.chkAstuceStart.UseVisualStyleBackColor = False
        Me.chkAstuceStart.Visible = False
        '
        'cboFondEcran
        '
        Appearance16.BackColor = System.Drawing.SystemColors.Window
        Appearance16.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance16.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance16.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboFondEcran.Appearance = Appearance16
        Me.cboFondEcran.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboFondEcran.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboFondEcran.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Standard
        Me.cboFondEcran.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboFondEcran.Location = New System.Drawing.Point(178, 149)
        Me.cboFondEcran.Name = "cboFondEcran"
        Me.cboFondEcran.Size = New System.Drawing.Size(168, 23)
        Me.cboFondEcran.TabIndex = 6
        UltraToolTipInfo11.ToolTipText = "Image en fond d'écran dans l'application LorbeVo."
        Me.ToolTip.SetUltraToolTip(Me.cboFondEcran, UltraToolTipInfo11)
        '
        'chkVisuPendule
        '
        Me.chkVisuPendule.BackColor = System.Drawing.Color.Transparent
        Me.chkVisuPendule.Location = New System.Drawing.Point(28, 86)
        Me.chkVisuPendule.Name = "chkVisuPendule"
        Me.chkVisuPendule.Size = New System.Drawing.Size(154, 18)
        Me.chkVisuPendule.TabIndex = 3
        Me.chkVisuPendule.Text = "Afficher la pendule"
        UltraToolTipInfo16.ToolTipText = "Affiche une pendule dans la fiche des Hôtes."
        Me.ToolTip.SetUltraToolTip(Me.chkVisuPendule, UltraToolTipInfo16)
        Me.chkVisuPendule.UseVisualStyleBackColor = False
        '
        'chkVisuDivisionSortante
        '
        Me.chkVisuDivisionSortante.BackColor = System.Drawing.Color.Transparent
        Me.chkVisuDivisionSortante.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkVisuDivisionSortante.Location = New System.Drawing.Point(28, 48)
        Me.chkVisuDivisionSortante.Name = "chkVisuDivisionSortante"
        Me.chkVisuDivisionSortante.Size = New System.Drawing.Size(280, 18)
        Me.chkVisuDivisionSortante.TabIndex = 1
        Me.chkVisuDivisionSortante.Text = "Afficher les Hôtes en division sortante"
        UltraToolTipInfo17.ToolTipText = "Si vous ne sélectionnez pas cette option, les indivius " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "qui ont quitté  l'Établissement " & _
            "ne seront pas affichés."
        Me.ToolTip.SetUltraToolTip(Me.chkVisuDivisionSortante, UltraToolTipInfo17)
        Me.chkVisuDivisionSortante.UseVisualStyleBackColor = False
        '
        'tabPageEditions
        '
        Me.tabPageEditions.Controls.Add(Me.grpEdition)
        Me.tabPageEditions.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageEditions.Name = "tabPageEditions"
        Me.tabPageEditions.Size = New System.Drawing.Size(615, 521)
        '
        'grpEdition
        '
        Appearance15.BackColor = System.Drawing.Color.Transparent
        Me.grpEdition.Appearance = Appearance15
        Me.grpEdition.Controls.Add(Me.chkEntete)
        Me.grpEdition.Controls.Add(Me.txtMaxBE)
        Me.grpEdition.Controls.Add(Me.chkVisuEtat)
        Me.grpEdition.Controls.Add(Me.lblTitreMaxBE)
        Me.grpEdition.Controls.Add(Me.lblTitreCheminExport)
        Me.grpEdition.Controls.Add(Me.txtCheminExport)
        Appearance2.ForeColor = System.Drawing.Color.Blue
        Appearance2.ForeColorDisabled = System.Drawing.Color.Blue
        Me.grpEdition.HeaderAppearance = Appearance2
        Me.grpEdition.Location = New System.Drawing.Point(23, 15)
        Me.grpEdition.Name = "grpEdition"
        Me.grpEdition.Size = New System.Drawing.Size(469, 188)
        Me.grpEdition.TabIndex = 1
        Me.grpEdition.Text = "Options pour les éditions"
        '
        'chkEntete
        '
        Me.chkEntete.BackColor = System.Drawing.Color.Transparent
        Me.chkEntete.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEntete.Location = New System.Drawing.Point(20, 33)
        Me.chkEntete.Name = "chkEntete"
        Me.chkEntete.Size = New System.Drawing.Size(301, 18)
        Me.chkEntete.TabIndex = 1
        Me.chkEntete.Text = "Imprimer les entêtes dans les éditions"
        UltraToolTipInfo19.ToolTipText = "Décochez cette case si vous utilisez du papier à entête pré-imprimé."
        Me.ToolTip.SetUltraToolTip(Me.chkEntete, UltraToolTipInfo19)
        Me.chkEntete.UseVisualStyleBackColor = False
        '
        'txtMaxBE
        '
        Appearance17.BackColor = System.Drawing.SystemColors.Window
        Appearance17.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance17.FontData.Name = "Verdana"
        Appearance17.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance17.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtMaxBE.Appearance = Appearance17
        Me.txtMaxBE.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Office2003
        Me.txtMaxBE.Location = New System.Drawing.Point(280, 140)
        Me.txtMaxBE.MaskInput = "nnn"
        Me.txtMaxBE.MaxValue = 999
        Me.txtMaxBE.MinValue = 1
        Me.txtMaxBE.Name = "txtMaxBE"
        Me.txtMaxBE.NullText = "1"
        Me.txtMaxBE.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtMaxBE.Size = New System.Drawing.Size(72, 22)
        Me.txtMaxBE.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.OnMouseEnter
        Me.txtMaxBE.TabIndex = 4
        UltraToolTipInfo21.ToolTipText = "Le BE sera divisé en plusieurs éditions" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "si le nombre de lignes dépasse cet" & _
            "te limite."
        Me.ToolTip.SetUltraToolTip(Me.txtMaxBE, UltraToolTipInfo21)
        Me.txtMaxBE.Value = 200
        '
        'chkVisuEtat
        '
        Me.chkVisuEtat.BackColor = System.Drawing.Color.Transparent
        Me.chkVisuEtat.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkVisuEtat.Location = New System.Drawing.Point(20, 57)
        Me.chkVisuEtat.Name = "chkVisuEtat"
        Me.chkVisuEtat.Size = New System.Drawing.Size(350, 18)
        Me.chkVisuEtat.TabIndex = 2
        Me.chkVisuEtat.Text = "Visualiser les éditions à l'ecran avant l'impression"
        UltraToolTipInfo24.ToolTipText = "Décochez cette case si vous soulez imprimer directement" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "sans passer par la visualisatio" & _
            "n à l'écran. (déconseillé)"
        Me.ToolTip.SetUltraToolTip(Me.chkVisuEtat, UltraToolTipInfo24)
        Me.chkVisuEtat.UseVisualStyleBackColor = False
        '
        'lblTitreMaxBE
        '
        Me.lblTitreMaxBE.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreMaxBE.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreMaxBE.Location = New System.Drawing.Point(16, 144)
        Me.lblTitreMaxBE.Name = "lblTitreMaxBE"
        Me.lblTitreMaxBE.Size = New System.Drawing.Size(263, 20)
        Me.lblTitreMaxBE.TabIndex = 0
        Me.lblTitreMaxBE.Text = "Nombre de lignes max. pour l'édition du BE"
        '
        'lblTitreCheminExport
        '
        Me.lblTitreCheminExport.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreCheminExport.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreCheminExport.Location = New System.Drawing.Point(17, 94)
        Me.lblTitreCheminExport.Name = "lblTitreCheminExport"
        Me.lblTitreCheminExport.Size = New System.Drawing.Size(176, 16)
        Me.lblTitreCheminExport.TabIndex = 0
        Me.lblTitreCheminExport.Text = "Dossier pour les exportations"
        '
        'txtCheminExport
        '
        Appearance19.BackColor = System.Drawing.SystemColors.Window
        Appearance19.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance19.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance19.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtCheminExport.Appearance = Appearance19
        Me.txtCheminExport.BackColor = System.Drawing.SystemColors.Window
        EditorButton2.AccessibleDescription = "Parcourrir"
        EditorButton2.AccessibleName = "Parcourrir"
        EditorButton2.ButtonStyle = Infragistics.Win.UIElementButtonStyle.VisualStudio2005Button
        EditorButton2.Text = "..."
        Me.txtCheminExport.ButtonsRight.Add(EditorButton2)
        Me.txtCheminExport.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCheminExport.Location = New System.Drawing.Point(199, 89)
        Me.txtCheminExport.Name = "txtCheminExport"
        Me.txtCheminExport.Size = New System.Drawing.Size(232, 22)
        Me.txtCheminExport.TabIndex = 3
        UltraToolTipInfo1.ToolTipText = "Dossier par défaut pour enregistrer les fichiers des exportations."
        Me.ToolTip.SetUltraToolTip(Me.txtCheminExport, UltraToolTipInfo1)
        '
        'tabPageRolmre
        '
        Me.tabPageRolmre.Controls.Add(Me.chkRolmre)
        Me.tabPageRolmre.Controls.Add(Me.grpRolmre)
        Me.tabPageRolmre.Location = New System.Drawing.Point(1, 23)
        Me.tabPageRolmre.Name = "tabPageRolmre"
        Me.tabPageRolmre.Size = New System.Drawing.Size(615, 521)
        '
        'chkRolmre
        '
        Me.chkRolmre.BackColor = System.Drawing.Color.Transparent
        Me.chkRolmre.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRolmre.Location = New System.Drawing.Point(36, 15)
        Me.chkRolmre.Name = "chkRolmre"
        Me.chkRolmre.Size = New System.Drawing.Size(371, 19)
        Me.chkRolmre.TabIndex = 0
        Me.chkRolmre.Text = "Transférer les créances au format ROLMRE (au lieu de GFC)"
        Me.chkRolmre.UseVisualStyleBackColor = False
        '
        'grpRolmre
        '
        Me.grpRolmre.BackColor = System.Drawing.Color.Transparent
        Me.grpRolmre.Controls.Add(Me.txtRolmreNumTitre)
        Me.grpRolmre.Controls.Add(Me.lblTitreRolmreNumTitre)
        Me.grpRolmre.Controls.Add(Me.txtRolmreNumPremiereDette)
        Me.grpRolmre.Controls.Add(Me.lblTitreRolmreNumPremiereDette)
        Me.grpRolmre.Controls.Add(Me.txtRolmreNumRole)
        Me.grpRolmre.Controls.Add(Me.lblTitreRolmreNumRole)
        Me.grpRolmre.Controls.Add(Me.txtRolmreCodeRecette)
        Me.grpRolmre.Controls.Add(Me.lblTitreRolmreCodeRecette)
        Me.grpRolmre.Controls.Add(Me.txtRolmreNatureRole)
        Me.grpRolmre.Controls.Add(Me.lblTitreRolmreNatureRole)
        Me.grpRolmre.Controls.Add(Me.txtRolmreCodeCollectivite)
        Me.grpRolmre.Controls.Add(Me.lblTitreRolmreCodeCollectivite)
        Me.grpRolmre.Controls.Add(Me.txtRolmreImputation)
        Me.grpRolmre.Controls.Add(Me.lblTitreRolmreImputation)
        Me.grpRolmre.Location = New System.Drawing.Point(24, 17)
        Me.grpRolmre.Name = "grpRolmre"
        Me.grpRolmre.Size = New System.Drawing.Size(467, 242)
        Me.grpRolmre.TabIndex = 1
        Me.grpRolmre.TabStop = False
        Me.grpRolmre.Text = "                                                                                            "
        '
        'txtRolmreNumTitre
        '
        Me.txtRolmreNumTitre.Location = New System.Drawing.Point(124, 139)
        Me.txtRolmreNumTitre.MaxLength = 10
        Me.txtRolmreNumTitre.Name = "txtRolmreNumTitre"
        Me.txtRolmreNumTitre.Size = New System.Drawing.Size(75, 22)
        Me.txtRolmreNumTitre.TabIndex = 9
        UltraToolTipInfo33.ToolTipText = "Le numéro de titre et le numéro de dette" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "seront imprimés sur la fact" & _
            "ure sou la forme :" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Code facture : [n° Titre] / [n° Dette]"
        Me.ToolTip.SetUltraToolTip(Me.txtRolmreNumTitre, UltraToolTipInfo33)
        '
        'lblTitreRolmreNumTitre
        '
        Me.lblTitreRolmreNumTitre.AutoSize = True
        Me.lblTitreRolmreNumTitre.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreRolmreNumTitre.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreRolmreNumTitre.Location = New System.Drawing.Point(17, 143)
        Me.lblTitreRolmreNumTitre.Name = "lblTitreRolmreNumTitre"
        Me.lblTitreRolmreNumTitre.Size = New System.Drawing.Size(100, 13)
        Me.lblTitreRolmreNumTitre.TabIndex = 8
        Me.lblTitreRolmreNumTitre.Text = "Numéro de Titre"
        UltraToolTipInfo32.ToolTipText = "Le numéro de titre et le numéro de dette" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "seront imprimés sur la fact" & _
            "ure sou la forme :" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Code facture : [n° Titre] / [n° Dette]"
        Me.ToolTip.SetUltraToolTip(Me.lblTitreRolmreNumTitre, UltraToolTipInfo32)
        '
        'txtRolmreNumPremiereDette
        '
        Me.txtRolmreNumPremiereDette.Location = New System.Drawing.Point(124, 210)
        Me.txtRolmreNumPremiereDette.MaxLength = 9
        Me.txtRolmreNumPremiereDette.Name = "txtRolmreNumPremiereDette"
        Me.txtRolmreNumPremiereDette.Size = New System.Drawing.Size(75, 22)
        Me.txtRolmreNumPremiereDette.TabIndex = 13
        UltraToolTipInfo30.ToolTipText = "Le numéro de titre et le numéro de dette" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "seront imprimés sur la fact" & _
            "ure sou la forme :" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Code facture : [n° Titre] / [n° Dette]"
        Me.ToolTip.SetUltraToolTip(Me.txtRolmreNumPremiereDette, UltraToolTipInfo30)
        '
        'lblTitreRolmreNumPremiereDette
        '
        Me.lblTitreRolmreNumPremiereDette.AutoSize = True
        Me.lblTitreRolmreNumPremiereDette.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreRolmreNumPremiereDette.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreRolmreNumPremiereDette.Location = New System.Drawing.Point(17, 214)
        Me.lblTitreRolmreNumPremiereDette.Name = "lblTitreRolmreNumPremiereDette"
        Me.lblTitreRolmreNumPremiereDette.Size = New System.Drawing.Size(96, 13)
        Me.lblTitreRolmreNumPremiereDette.TabIndex = 12
        Me.lblTitreRolmreNumPremiereDette.Text = "Prochaine dette"
        UltraToolTipInfo3.ToolTipText = "Le numéro de titre et le numéro de dette" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "seront imprimés sur la fact" & _
            "ure sou la forme :" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Code facture : [n° Titre] / [n° Dette]"
        Me.ToolTip.SetUltraToolTip(Me.lblTitreRolmreNumPremiereDette, UltraToolTipInfo3)
        '
        'txtRolmreNumRole
        '
        Me.txtRolmreNumRole.Location = New System.Drawing.Point(124, 182)
        Me.txtRolmreNumRole.MaxLength = 2
        Me.txtRolmreNumRole.Name = "txtRolmreNumRole"
        Me.txtRolmreNumRole.Size = New System.Drawing.Size(28, 22)
        Me.txtRolmreNumRole.TabIndex = 11
        '
        'lblTitreRolmreNumRole
        '
        Me.lblTitreRolmreNumRole.AutoSize = True
        Me.lblTitreRolmreNumRole.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreRolmreNumRole.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreRolmreNumRole.Location = New System.Drawing.Point(17, 186)
        Me.lblTitreRolmreNumRole.Name = "lblTitreRolmreNumRole"
        Me.lblTitreRolmreNumRole.Size = New System.Drawing.Size(82, 13)
        Me.lblTitreRolmreNumRole.TabIndex = 10
        Me.lblTitreRolmreNumRole.Text = "Prochain rôle"
        '
        'txtRolmreCodeRecette
        '
        Me.txtRolmreCodeRecette.Location = New System.Drawing.Point(124, 83)
        Me.txtRolmreCodeRecette.MaxLength = 2
        Me.txtRolmreCodeRecette.Name = "txtRolmreCodeRecette"
        Me.txtRolmreCodeRecette.Size = New System.Drawing.Size(28, 22)
        Me.txtRolmreCodeRecette.TabIndex = 5
        '
        'lblTitreRolmreCodeRecette
        '
        Me.lblTitreRolmreCodeRecette.AutoSize = True
        Me.lblTitreRolmreCodeRecette.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreRolmreCodeRecette.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreRolmreCodeRecette.Location = New System.Drawing.Point(17, 87)
        Me.lblTitreRolmreCodeRecette.Name = "lblTitreRolmreCodeRecette"
        Me.lblTitreRolmreCodeRecette.Size = New System.Drawing.Size(81, 13)
        Me.lblTitreRolmreCodeRecette.TabIndex = 4
        Me.lblTitreRolmreCodeRecette.Text = "Code recette"
        '
        'txtRolmreNatureRole
        '
        Appearance20.FontData.Name = "Verdana"
        Me.txtRolmreNatureRole.Appearance = Appearance20
        Me.txtRolmreNatureRole.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.[Integer]
        Me.txtRolmreNatureRole.InputMask = "99"
        Me.txtRolmreNatureRole.Location = New System.Drawing.Point(124, 56)
        Me.txtRolmreNatureRole.Name = "txtRolmreNatureRole"
        Me.txtRolmreNatureRole.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtRolmreNatureRole.Size = New System.Drawing.Size(28, 21)
        Me.txtRolmreNatureRole.TabIndex = 3
        '
        'lblTitreRolmreNatureRole
        '
        Me.lblTitreRolmreNatureRole.AutoSize = True
        Me.lblTitreRolmreNatureRole.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreRolmreNatureRole.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreRolmreNatureRole.Location = New System.Drawing.Point(17, 60)
        Me.lblTitreRolmreNatureRole.Name = "lblTitreRolmreNatureRole"
        Me.lblTitreRolmreNatureRole.Size = New System.Drawing.Size(89, 13)
        Me.lblTitreRolmreNatureRole.TabIndex = 2
        Me.lblTitreRolmreNatureRole.Text = "Nature du rôle"
        '
        'txtRolmreCodeCollectivite
        '
        Me.txtRolmreCodeCollectivite.Location = New System.Drawing.Point(124, 28)
        Me.txtRolmreCodeCollectivite.MaxLength = 2
        Me.txtRolmreCodeCollectivite.Name = "txtRolmreCodeCollectivite"
        Me.txtRolmreCodeCollectivite.Size = New System.Drawing.Size(28, 22)
        Me.txtRolmreCodeCollectivite.TabIndex = 1
        '
        'lblTitreRolmreCodeCollectivite
        '
        Me.lblTitreRolmreCodeCollectivite.AutoSize = True
        Me.lblTitreRolmreCodeCollectivite.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreRolmreCodeCollectivite.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreRolmreCodeCollectivite.Location = New System.Drawing.Point(17, 32)
        Me.lblTitreRolmreCodeCollectivite.Name = "lblTitreRolmreCodeCollectivite"
        Me.lblTitreRolmreCodeCollectivite.Size = New System.Drawing.Size(101, 13)
        Me.lblTitreRolmreCodeCollectivite.TabIndex = 0
        Me.lblTitreRolmreCodeCollectivite.Text = "Code collectivité"
        '
        'txtRolmreImputation
        '
        Me.txtRolmreImputation.Location = New System.Drawing.Point(124, 111)
        Me.txtRolmreImputation.MaxLength = 23
        Me.txtRolmreImputation.Name = "txtRolmreImputation"
        Me.txtRolmreImputation.Size = New System.Drawing.Size(75, 22)
        Me.txtRolmreImputation.TabIndex = 7
        '
        'lblTitreRolmreImputation
        '
        Me.lblTitreRolmreImputation.AutoSize = True
        Me.lblTitreRolmreImputation.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreRolmreImputation.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreRolmreImputation.Location = New System.Drawing.Point(17, 115)
        Me.lblTitreRolmreImputation.Name = "lblTitreRolmreImputation"
        Me.lblTitreRolmreImputation.Size = New System.Drawing.Size(69, 13)
        Me.lblTitreRolmreImputation.TabIndex = 6
        Me.lblTitreRolmreImputation.Text = "Imputation"
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.grpSvgBDD)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(615, 521)
        '
        'grpSvgBDD
        '
        Appearance21.BackColor = System.Drawing.Color.Transparent
        Me.grpSvgBDD.Appearance = Appearance21
        Me.grpSvgBDD.Controls.Add(Me.grpUserSvgBdd)
        Me.grpSvgBDD.Controls.Add(Me.txtSaveAutoLocalHeure)
        Me.grpSvgBDD.Controls.Add(Me.txtCheminSauvegarde)
        Me.grpSvgBDD.Controls.Add(Me.chkSaveAutoLocal)
        Me.grpSvgBDD.Controls.Add(Me.lblTitreCheminSauvegarde)
        Appearance22.ForeColor = System.Drawing.Color.Blue
        Appearance22.ForeColorDisabled = System.Drawing.Color.Blue
        Me.grpSvgBDD.HeaderAppearance = Appearance22
        Me.grpSvgBDD.Location = New System.Drawing.Point(23, 20)
        Me.grpSvgBDD.Name = "grpSvgBDD"
        Me.grpSvgBDD.Size = New System.Drawing.Size(570, 215)
        Me.grpSvgBDD.TabIndex = 2
        Me.grpSvgBDD.Text = "Sauvegarde de la Base de données"
        '
        'grpUserSvgBdd
        '
        Appearance23.BackColor = System.Drawing.Color.Transparent
        Me.grpUserSvgBdd.Appearance = Appearance23
        Me.grpUserSvgBdd.Controls.Add(Me.cmdTesterSauvegardeUser)
        Me.grpUserSvgBdd.Controls.Add(Me.txtSauvegardeUser)
        Me.grpUserSvgBdd.Controls.Add(Me.txtSauvegardeDomain)
        Me.grpUserSvgBdd.Controls.Add(Me.Label18)
        Me.grpUserSvgBdd.Controls.Add(Me.Label20)
        Me.grpUserSvgBdd.Controls.Add(Me.txtSauvegardePwd)
        Me.grpUserSvgBdd.Controls.Add(Me.Label19)
        Appearance24.ForeColor = System.Drawing.Color.Blue
        Appearance24.ForeColorDisabled = System.Drawing.Color.Blue
        Me.grpUserSvgBdd.HeaderAppearance = Appearance24
        Me.grpUserSvgBdd.Location = New System.Drawing.Point(16, 86)
        Me.grpUserSvgBdd.Name = "grpUserSvgBdd"
        Me.grpUserSvgBdd.Size = New System.Drawing.Size(538, 111)
        Me.grpUserSvgBdd.TabIndex = 10
        Me.grpUserSvgBdd.Text = "Effectuer cette copie de sauvegarde en utilisant les droits de l'utilisateur suiva" & _
            "nt"
        '
        'cmdTesterSauvegardeUser
        '
        Me.cmdTesterSauvegardeUser.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTesterSauvegardeUser.Location = New System.Drawing.Point(370, 40)
        Me.cmdTesterSauvegardeUser.Name = "cmdTesterSauvegardeUser"
        Me.cmdTesterSauvegardeUser.Size = New System.Drawing.Size(132, 39)
        Me.cmdTesterSauvegardeUser.TabIndex = 7
        Me.cmdTesterSauvegardeUser.Text = "Tester l'accès avec cette authentification"
        UltraToolTipInfo22.ToolTipText = "Test du bon fonctionnement du moteur de données."
        Me.ToolTip.SetUltraToolTip(Me.cmdTesterSauvegardeUser, UltraToolTipInfo22)
        '
        'txtSauvegardeUser
        '
        Me.txtSauvegardeUser.Location = New System.Drawing.Point(105, 22)
        Me.txtSauvegardeUser.Name = "txtSauvegardeUser"
        Me.txtSauvegardeUser.Size = New System.Drawing.Size(213, 22)
        Me.txtSauvegardeUser.TabIndex = 1
        UltraToolTipInfo34.ToolTipTitle = "Mot de passe pour la mise à jour via Internet."
        Me.ToolTip.SetUltraToolTip(Me.txtSauvegardeUser, UltraToolTipInfo34)
        '
        'txtSauvegardeDomain
        '
        Me.txtSauvegardeDomain.Location = New System.Drawing.Point(105, 50)
        Me.txtSauvegardeDomain.Name = "txtSauvegardeDomain"
        Me.txtSauvegardeDomain.Size = New System.Drawing.Size(213, 22)
        Me.txtSauvegardeDomain.TabIndex = 3
        UltraToolTipInfo35.ToolTipTitle = "Mot de passe pour la mise à jour via Internet."
        Me.ToolTip.SetUltraToolTip(Me.txtSauvegardeDomain, UltraToolTipInfo35)
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(21, 82)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(82, 20)
        Me.Label18.TabIndex = 4
        Me.Label18.Text = "Mot de passe"
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(21, 54)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(82, 20)
        Me.Label20.TabIndex = 2
        Me.Label20.Text = "Domaine"
        '
        'txtSauvegardePwd
        '
        Me.txtSauvegardePwd.Location = New System.Drawing.Point(105, 78)
        Me.txtSauvegardePwd.Name = "txtSauvegardePwd"
        Me.txtSauvegardePwd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtSauvegardePwd.Size = New System.Drawing.Size(213, 22)
        Me.txtSauvegardePwd.TabIndex = 5
        UltraToolTipInfo36.ToolTipTitle = "Mot de passe pour la mise à jour via Internet."
        Me.ToolTip.SetUltraToolTip(Me.txtSauvegardePwd, UltraToolTipInfo36)
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(21, 26)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(82, 20)
        Me.Label19.TabIndex = 0
        Me.Label19.Text = "Utilisateur"
        '
        'txtSaveAutoLocalHeure
        '
        Me.txtSaveAutoLocalHeure.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.Time
        Me.txtSaveAutoLocalHeure.Enabled = False
        Me.txtSaveAutoLocalHeure.Location = New System.Drawing.Point(334, 24)
        Me.txtSaveAutoLocalHeure.MaxValue = "23:59"
        Me.txtSaveAutoLocalHeure.MinValue = "00:00"
        Me.txtSaveAutoLocalHeure.Name = "txtSaveAutoLocalHeure"
        Me.txtSaveAutoLocalHeure.Nullable = False
        Me.txtSaveAutoLocalHeure.Size = New System.Drawing.Size(60, 21)
        Me.txtSaveAutoLocalHeure.SpinButtonDisplayStyle = Infragistics.Win.SpinButtonDisplayStyle.OnRight
        Me.txtSaveAutoLocalHeure.TabIndex = 7
        Me.txtSaveAutoLocalHeure.Text = "01:00"
        '
        'txtCheminSauvegarde
        '
        Appearance25.BackColor = System.Drawing.SystemColors.Window
        Appearance25.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance25.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance25.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtCheminSauvegarde.Appearance = Appearance25
        Me.txtCheminSauvegarde.BackColor = System.Drawing.SystemColors.Window
        EditorButton3.AccessibleDescription = "Parcourrir"
        EditorButton3.AccessibleName = "Parcourrir"
        EditorButton3.ButtonStyle = Infragistics.Win.UIElementButtonStyle.VisualStudio2005Button
        EditorButton3.Text = "..."
        Me.txtCheminSauvegarde.ButtonsRight.Add(EditorButton3)
        Me.txtCheminSauvegarde.Enabled = False
        Me.txtCheminSauvegarde.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCheminSauvegarde.Location = New System.Drawing.Point(239, 58)
        Me.txtCheminSauvegarde.Name = "txtCheminSauvegarde"
        Me.txtCheminSauvegarde.Size = New System.Drawing.Size(315, 22)
        Me.txtCheminSauvegarde.TabIndex = 9
        UltraToolTipInfo7.ToolTipText = resources.GetString("UltraToolTipInfo21.ToolTipText")
        Me.ToolTip.SetUltraToolTip(Me.txtCheminSauvegarde, UltraToolTipInfo7)
        '
        'chkSaveAutoLocal
        '
        Me.chkSaveAutoLocal.BackColor = System.Drawing.Color.Transparent
        Me.chkSaveAutoLocal.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSaveAutoLocal.Location = New System.Drawing.Point(16, 27)
        Me.chkSaveAutoLocal.Name = "chkSaveAutoLocal"
        Me.chkSaveAutoLocal.Size = New System.Drawing.Size(318, 17)
        Me.chkSaveAutoLocal.TabIndex = 6
        Me.chkSaveAutoLocal.Text = "Faire une sauvegarde automatique tous les jours à "
        Me.chkSaveAutoLocal.UseVisualStyleBackColor = False
        '
        'lblTitreCheminSauvegarde
        '
        Me.lblTitreCheminSauvegarde.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreCheminSauvegarde.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreCheminSauvegarde.Location = New System.Drawing.Point(13, 62)
        Me.lblTitreCheminSauvegarde.Name = "lblTitreCheminSauvegarde"
        Me.lblTitreCheminSauvegarde.Size = New System.Drawing.Size(220, 16)
        Me.lblTitreCheminSauvegarde.TabIndex = 8
        Me.lblTitreCheminSauvegarde.Text = "Chemin de recopie de la sauvegarde"
        '
        'tabOptions
        '
        Me.tabOptions.Controls.Add(Me.tabSharedOptions)
        Me.tabOptions.Controls.Add(Me.tabPageAffichage)
        Me.tabOptions.Controls.Add(Me.tabPageEditions)
        Me.tabOptions.Controls.Add(Me.tabPageGeneral)
        Me.tabOptions.Controls.Add(Me.tabPageRolmre)
        Me.tabOptions.Controls.Add(Me.UltraTabPageControl1)
        Me.tabOptions.Location = New System.Drawing.Point(165, 15)
        Me.tabOptions.Name = "tabOptions"
        Me.tabOptions.SharedControlsPage = Me.tabSharedOptions
        Me.tabOptions.ShowTabListButton = Infragistics.Win.DefaultableBoolean.[False]
        Me.tabOptions.Size = New System.Drawing.Size(619, 547)
        Me.tabOptions.TabIndex = 1
        Me.tabOptions.TabLayoutStyle = Infragistics.Win.UltraWinTabs.TabLayoutStyle.SingleRowSizeToFit
        UltraTab1.TabPage = Me.tabPageGeneral
        UltraTab1.Text = "Général"
        UltraTab2.TabPage = Me.tabPageAffichage
        UltraTab2.Text = "Affichage"
        UltraTab3.TabPage = Me.tabPageEditions
        UltraTab3.Text = "Editions"
        UltraTab4.TabPage = Me.tabPageRolmre
        UltraTab4.Text = "Fichier créances"
        UltraTab5.TabPage = Me.UltraTabPageControl1
        UltraTab5.Text = "Service"
        Me.tabOptions.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3, UltraTab4, UltraTab5})
        Me.tabOptions.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.tabOptions.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Office2007
        '
        'tabSharedOptions
        '
        Me.tabSharedOptions.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabSharedOptions.Name = "tabSharedOptions"
        Me.tabSharedOptions.Size = New System.Drawing.Size(615, 521)
        '
        'ErrorProvider
        '
        Me.ErrorProvider.BlinkRate = 150
        Me.ErrorProvider.ContainerControl = Me
        '
        'cmdOk
        '
        Me.cmdOk.BackColor = System.Drawing.Color.Transparent
        Me.cmdOk.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdOk.Location = New System.Drawing.Point(800, 33)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(78, 33)
        Me.cmdOk.TabIndex = 2
        '
        'cmdAnnuler
        '
        Me.cmdAnnuler.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdAnnuler.Location = New System.Drawing.Point(800, 74)
        Me.cmdAnnuler.Name = "cmdAnnuler"
        Me.cmdAnnuler.Size = New System.Drawing.Size(78, 28)
        Me.cmdAnnuler.TabIndex = 3
        '
        'ToolTip
        '
        Me.ToolTip.AutoPopDelay = 15000
        Me.ToolTip.ContainingControl = Me
        Me.ToolTip.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.Office2007
        Me.ToolTip.InitialDelay = 200
        '
        'frmOptions
        '
        Me.ClientSize = New System.Drawing.Size(890, 569)
        Me.Controls.Add(Me.cmdAnnuler)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.tabOptions)
        Me.Name = "frmOptions"
        Me.Text = " Options"
        Me.Titre = "Configuration des options"
        Me.Controls.SetChildIndex(Me.tabOptions, 0)
        Me.Controls.SetChildIndex(Me.cmdOk, 0)
        Me.Controls.SetChildIndex(Me.cmdAnnuler, 0)
        Me.tabPageGeneral.ResumeLayout(False)
        CType(Me.grpEnvironnement, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpEnvironnement.ResumeLayout(False)
        Me.grpEnvironnement.PerformLayout()
        CType(Me.cboLangue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpParamRegionaux, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpParamRegionaux.ResumeLayout(False)
        CType(Me.grpInternet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpInternet.ResumeLayout(False)
        Me.grpInternet.PerformLayout()
        CType(Me.txtMdpMajNet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpBDD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpBDD.ResumeLayout(False)
        Me.grpBDD.PerformLayout()
        CType(Me.txtPortServerBDD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpReseau, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpReseau.ResumeLayout(False)
        Me.grpReseau.PerformLayout()
        CType(Me.txtCheminReseau, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageAffichage.ResumeLayout(False)
        CType(Me.grpAffichage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAffichage.ResumeLayout(False)
        Me.grpAffichage.PerformLayout()
        CType(Me.cboFondEcran, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageEditions.ResumeLayout(False)
        CType(Me.grpEdition, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpEdition.ResumeLayout(False)
        Me.grpEdition.PerformLayout()
        CType(Me.txtMaxBE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCheminExport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageRolmre.ResumeLayout(False)
        Me.grpRolmre.ResumeLayout(False)
        Me.grpRolmre.PerformLayout()
        CType(Me.txtRolmreNumTitre, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRolmreNumPremiereDette, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRolmreNumRole, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRolmreCodeRecette, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRolmreCodeCollectivite, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRolmreImputation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl1.ResumeLayout(False)
        CType(Me.grpSvgBDD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSvgBDD.ResumeLayout(False)
        Me.grpSvgBDD.PerformLayout()
        CType(Me.grpUserSvgBdd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpUserSvgBdd.ResumeLayout(False)
        Me.grpUserSvgBdd.PerformLayout()
        CType(Me.txtSauvegardeUser, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSauvegardeDomain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSauvegardePwd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCheminSauvegarde, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabOptions.ResumeLayout(False)
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
