Partial Class TS_HoteIdentite
    Inherits System.Windows.Forms.UserControl

    'REMARQUE : la procedure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Téléphone bureau.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Téléphone domicile.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Téléphone bureau.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Téléphone domicile.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Cochez cette case pour que cette carte soit une carte passe.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Identifiant National Etudiant (unique pour toute la scolarité de l'élève)", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Identifiant SCONET/SIECLE de l'élève.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Identifiant National Etudiant (unique pour toute la scolarité de l'élève)", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Dans le cas ou une 2ème carte non LorbeVo est affectée.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim EditorButton1 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("Parcourir")
        Dim EditorButton2 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("Photo")
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TS_HoteIdentite))
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Chemin de la photo.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance56 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance57 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Identifiant GEP du responsable principal (n'est plus utilisé).", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance58 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance59 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance60 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance61 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Autre information d'identification.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance62 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance63 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim EditorButton3 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("MakePass")
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim EditorButton4 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("Print")
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim EditorButton5 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("ViewPass")
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Mot de passe pour l'utilisation de la Borne tactile LorbeVo (Kiosk).", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance64 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance65 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance66 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance67 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab(True)
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Appearance68 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance69 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance70 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance71 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance72 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance73 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Numéro de téléphone mobile", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance74 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Date à laquelle l'Hôte a quitter l'Etablissement.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance75 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance76 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance77 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance78 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("URL du site Internet personnel.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance79 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance80 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Adresse Mail personnelle.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance81 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance82 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Ce champ est indexé. Il peut donc faire l'objet d'une recherche. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Dans la feuille de recherche :  ""Recherche avanc" & _
                "ée""", Infragistics.Win.ToolTipImage.[Default], "1er champ d'informations diverses.", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance83 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo19 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Numéro d'immatriculation d'un véhicule.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance84 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance85 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance86 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance87 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo20 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("2ème champ d'informations diverses.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.tabPageTuteur1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.pnlTuteur1 = New System.Windows.Forms.Panel()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtGsmTuteur = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtErelCom = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtTelBur = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtTelDom = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.txtEreCld = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtErePre = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtEreNom = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtEreAdr1 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblTitreEreNom = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreEreAdr1 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtEreAdr2 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblTitreEreCld = New Infragistics.Win.Misc.UltraLabel()
        Me.txtMail2 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblTitreTelDom = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreGsmTuteur = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreEmail2 = New Infragistics.Win.Misc.UltraLabel()
        Me.tabPageTuteur2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.pnlTuteur2 = New System.Windows.Forms.Panel()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtGsmTuteurBis = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtTelBurBis = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtTelDomBis = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.txtEreCldBis = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtErePreBis = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtEreNomBis = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtEreAdr1Bis = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblTitreEreNomBis = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreEreAdrBis = New Infragistics.Win.Misc.UltraLabel()
        Me.txtEreAdr2Bis = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblTitreEreCldBis = New Infragistics.Win.Misc.UltraLabel()
        Me.txtMail2Bis = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblTitreTelDomBis = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreGsmTuteurBis = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreEmail2Bis = New Infragistics.Win.Misc.UltraLabel()
        Me.txtErelComBis = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.chkCartePass = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.lblTitreIdentiteGeneral = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraPictureBox1 = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.xgrpCorrespondant = New Infragistics.Win.Misc.UltraExpandableGroupBox()
        Me.pnlCorrespondant = New Infragistics.Win.Misc.UltraExpandableGroupBoxPanel()
        Me.lblTitreCorresFin = New Infragistics.Win.Misc.UltraLabel()
        Me.dtCorresDebut = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.lblTitreCorresDebut = New Infragistics.Win.Misc.UltraLabel()
        Me.dtCorresFin = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.xgrpIdentifiant = New Infragistics.Win.Misc.UltraExpandableGroupBox()
        Me.pnlIdentifiant = New Infragistics.Win.Misc.UltraExpandableGroupBoxPanel()
        Me.lblTitreIne = New Infragistics.Win.Misc.UltraLabel()
        Me.txtEleNoet = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblTitrePwd = New Infragistics.Win.Misc.UltraLabel()
        Me.txtIne = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtCarte2 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblTitreCarte2 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtPhoto = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblTitreIdentifiant = New Infragistics.Win.Misc.UltraLabel()
        Me.txtEreNo = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblTitrePhoto = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreAnnexe = New Infragistics.Win.Misc.UltraLabel()
        Me.txtIdentifiant = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtAnnexe = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblTitreEreNo = New Infragistics.Win.Misc.UltraLabel()
        Me.txtPwd = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.xgrpResponsable = New Infragistics.Win.Misc.UltraExpandableGroupBox()
        Me.UltraExpandableGroupBoxPanel1 = New Infragistics.Win.Misc.UltraExpandableGroupBoxPanel()
        Me.tabTuteur = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage3 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.lnkPermuteResponsable = New System.Windows.Forms.LinkLabel()
        Me.lnkImportResponsable = New System.Windows.Forms.LinkLabel()
        Me.xgrpInfoAnnexe = New Infragistics.Win.Misc.UltraExpandableGroupBox()
        Me.pnlInfoAnnexe = New Infragistics.Win.Misc.UltraExpandableGroupBoxPanel()
        Me.pnlGeneralInfo = New System.Windows.Forms.Panel()
        Me.chkRedoublant = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkCasParticulier = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraCheckEditor6 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraCheckEditor5 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.txtGsm = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.dtDateSortie = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.lblTitreDateSortie = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreGsm = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreMail1 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtWeb = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblTitreWeb = New Infragistics.Win.Misc.UltraLabel()
        Me.txtMail1 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.xgrpMemento = New Infragistics.Win.Misc.UltraExpandableGroupBox()
        Me.pnlMemento = New Infragistics.Win.Misc.UltraExpandableGroupBoxPanel()
        Me.UltraPictureBox13 = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.txtMemo1 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtImmatriculation = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblTitreImmatriculation = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreMemo1 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreMemo2 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtMemo2 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.ToolTip = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.tabPageTuteur1.SuspendLayout()
        Me.pnlTuteur1.SuspendLayout()
        CType(Me.txtGsmTuteur, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtErelCom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTelBur, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEreCld, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtErePre, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEreNom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEreAdr1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEreAdr2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMail2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageTuteur2.SuspendLayout()
        Me.pnlTuteur2.SuspendLayout()
        CType(Me.txtGsmTuteurBis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTelBurBis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEreCldBis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtErePreBis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEreNomBis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEreAdr1Bis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEreAdr2Bis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMail2Bis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtErelComBis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.xgrpCorrespondant, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.xgrpCorrespondant.SuspendLayout()
        Me.pnlCorrespondant.SuspendLayout()
        CType(Me.dtCorresDebut, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtCorresFin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.xgrpIdentifiant, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.xgrpIdentifiant.SuspendLayout()
        Me.pnlIdentifiant.SuspendLayout()
        CType(Me.txtEleNoet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtIne, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCarte2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPhoto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEreNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtIdentifiant, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnnexe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPwd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.xgrpResponsable, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.xgrpResponsable.SuspendLayout()
        Me.UltraExpandableGroupBoxPanel1.SuspendLayout()
        CType(Me.tabTuteur, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabTuteur.SuspendLayout()
        CType(Me.xgrpInfoAnnexe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.xgrpInfoAnnexe.SuspendLayout()
        Me.pnlInfoAnnexe.SuspendLayout()
        Me.pnlGeneralInfo.SuspendLayout()
        CType(Me.txtGsm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtDateSortie, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtWeb, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMail1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.xgrpMemento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.xgrpMemento.SuspendLayout()
        Me.pnlMemento.SuspendLayout()
        CType(Me.txtMemo1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtImmatriculation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMemo2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tabPageTuteur1
        '
        Me.tabPageTuteur1.Controls.Add(Me.pnlTuteur1)
        Me.tabPageTuteur1.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageTuteur1.Name = "tabPageTuteur1"
        Me.tabPageTuteur1.Size = New System.Drawing.Size(277, 203)
        '
        'pnlTuteur1
        '
        Me.pnlTuteur1.BackColor = System.Drawing.Color.Beige
        Me.pnlTuteur1.Controls.Add(Me.UltraLabel1)
        Me.pnlTuteur1.Controls.Add(Me.txtGsmTuteur)
        Me.pnlTuteur1.Controls.Add(Me.txtErelCom)
        Me.pnlTuteur1.Controls.Add(Me.txtTelBur)
        Me.pnlTuteur1.Controls.Add(Me.txtTelDom)
        Me.pnlTuteur1.Controls.Add(Me.txtEreCld)
        Me.pnlTuteur1.Controls.Add(Me.txtErePre)
        Me.pnlTuteur1.Controls.Add(Me.txtEreNom)
        Me.pnlTuteur1.Controls.Add(Me.txtEreAdr1)
        Me.pnlTuteur1.Controls.Add(Me.lblTitreEreNom)
        Me.pnlTuteur1.Controls.Add(Me.lblTitreEreAdr1)
        Me.pnlTuteur1.Controls.Add(Me.txtEreAdr2)
        Me.pnlTuteur1.Controls.Add(Me.lblTitreEreCld)
        Me.pnlTuteur1.Controls.Add(Me.txtMail2)
        Me.pnlTuteur1.Controls.Add(Me.lblTitreTelDom)
        Me.pnlTuteur1.Controls.Add(Me.lblTitreGsmTuteur)
        Me.pnlTuteur1.Controls.Add(Me.lblTitreEmail2)
        Me.pnlTuteur1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTuteur1.Location = New System.Drawing.Point(0, 0)
        Me.pnlTuteur1.Name = "pnlTuteur1"
        Me.pnlTuteur1.Size = New System.Drawing.Size(277, 203)
        Me.pnlTuteur1.TabIndex = 1
        '
        'UltraLabel1
        '
        Appearance1.ForeColor = System.Drawing.Color.DarkGreen
        Appearance1.ForeColorDisabled = System.Drawing.Color.DarkGreen
        Appearance1.TextHAlignAsString = "Left"
        Appearance1.TextVAlignAsString = "Middle"
        Me.UltraLabel1.Appearance = Appearance1
        Me.UltraLabel1.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel1.Location = New System.Drawing.Point(6, 8)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(270, 18)
        Me.UltraLabel1.TabIndex = 11
        Me.UltraLabel1.Text = "Coordonnées principales (pour les correspondances)"
        '
        'txtGsmTuteur
        '
        Appearance2.BackColor = System.Drawing.SystemColors.Window
        Appearance2.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance2.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance2.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtGsmTuteur.Appearance = Appearance2
        Me.txtGsmTuteur.BackColor = System.Drawing.SystemColors.Window
        Me.txtGsmTuteur.Location = New System.Drawing.Point(54, 146)
        Me.txtGsmTuteur.MaxLength = 15
        Me.txtGsmTuteur.Name = "txtGsmTuteur"
        Me.txtGsmTuteur.Size = New System.Drawing.Size(219, 22)
        Me.txtGsmTuteur.TabIndex = 9
        '
        'txtErelCom
        '
        Appearance3.BackColor = System.Drawing.SystemColors.Window
        Appearance3.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance3.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance3.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtErelCom.Appearance = Appearance3
        Me.txtErelCom.BackColor = System.Drawing.SystemColors.Window
        Me.txtErelCom.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.txtErelCom.Location = New System.Drawing.Point(114, 96)
        Me.txtErelCom.MaxLength = 30
        Me.txtErelCom.Name = "txtErelCom"
        Me.txtErelCom.Size = New System.Drawing.Size(159, 22)
        Me.txtErelCom.TabIndex = 6
        '
        'txtTelBur
        '
        Appearance4.BackColor = System.Drawing.SystemColors.Window
        Appearance4.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance4.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance4.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtTelBur.Appearance = Appearance4
        Me.txtTelBur.BackColor = System.Drawing.SystemColors.Window
        Me.txtTelBur.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTelBur.Location = New System.Drawing.Point(174, 127)
        Me.txtTelBur.MaxLength = 20
        Me.txtTelBur.Name = "txtTelBur"
        Me.txtTelBur.Size = New System.Drawing.Size(99, 22)
        Me.txtTelBur.TabIndex = 8
        UltraToolTipInfo1.ToolTipText = "Téléphone bureau."
        Me.ToolTip.SetUltraToolTip(Me.txtTelBur, UltraToolTipInfo1)
        '
        'txtTelDom
        '
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance5.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtTelDom.Appearance = Appearance5
        Me.txtTelDom.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.[String]
        Me.txtTelDom.InputMask = "## ## ## ## ##"
        Me.txtTelDom.Location = New System.Drawing.Point(54, 127)
        Me.txtTelDom.Name = "txtTelDom"
        Me.txtTelDom.Size = New System.Drawing.Size(121, 21)
        Me.txtTelDom.TabIndex = 7
        Me.txtTelDom.Text = "    "
        UltraToolTipInfo2.ToolTipText = "Téléphone domicile."
        Me.ToolTip.SetUltraToolTip(Me.txtTelDom, UltraToolTipInfo2)
        '
        'txtEreCld
        '
        Appearance6.BackColor = System.Drawing.SystemColors.Window
        Appearance6.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance6.ForeColor = System.Drawing.SystemColors.ControlText
        Appearance6.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtEreCld.Appearance = Appearance6
        Me.txtEreCld.BackColor = System.Drawing.SystemColors.Window
        Me.txtEreCld.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.txtEreCld.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtEreCld.Location = New System.Drawing.Point(54, 96)
        Me.txtEreCld.MaxLength = 6
        Me.txtEreCld.Name = "txtEreCld"
        Me.txtEreCld.Size = New System.Drawing.Size(61, 22)
        Me.txtEreCld.TabIndex = 5
        '
        'txtErePre
        '
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Appearance7.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance7.BackColorDisabled2 = System.Drawing.Color.White
        Appearance7.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance7.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtErePre.Appearance = Appearance7
        Me.txtErePre.BackColor = System.Drawing.SystemColors.Window
        Me.txtErePre.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.txtErePre.Location = New System.Drawing.Point(174, 33)
        Me.txtErePre.MaxLength = 30
        Me.txtErePre.Name = "txtErePre"
        Me.txtErePre.Size = New System.Drawing.Size(99, 22)
        Me.txtErePre.TabIndex = 2
        '
        'txtEreNom
        '
        Appearance8.BackColor = System.Drawing.SystemColors.Window
        Appearance8.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance8.BackColorDisabled2 = System.Drawing.Color.White
        Appearance8.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance8.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtEreNom.Appearance = Appearance8
        Me.txtEreNom.BackColor = System.Drawing.SystemColors.Window
        Me.txtEreNom.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtEreNom.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.txtEreNom.Location = New System.Drawing.Point(54, 33)
        Me.txtEreNom.MaxLength = 30
        Me.txtEreNom.Name = "txtEreNom"
        Me.txtEreNom.Size = New System.Drawing.Size(121, 22)
        Me.txtEreNom.TabIndex = 1
        '
        'txtEreAdr1
        '
        Appearance9.BackColor = System.Drawing.SystemColors.Window
        Appearance9.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance9.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance9.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtEreAdr1.Appearance = Appearance9
        Me.txtEreAdr1.BackColor = System.Drawing.SystemColors.Window
        Me.txtEreAdr1.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.txtEreAdr1.Location = New System.Drawing.Point(54, 54)
        Me.txtEreAdr1.MaxLength = 30
        Me.txtEreAdr1.Name = "txtEreAdr1"
        Me.txtEreAdr1.Size = New System.Drawing.Size(219, 22)
        Me.txtEreAdr1.TabIndex = 3
        '
        'lblTitreEreNom
        '
        Appearance10.BackColor = System.Drawing.Color.Transparent
        Appearance10.ForeColor = System.Drawing.Color.Black
        Appearance10.ForeColorDisabled = System.Drawing.Color.Black
        Appearance10.TextHAlignAsString = "Left"
        Appearance10.TextVAlignAsString = "Middle"
        Me.lblTitreEreNom.Appearance = Appearance10
        Me.lblTitreEreNom.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreEreNom.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreEreNom.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreEreNom.Location = New System.Drawing.Point(6, 35)
        Me.lblTitreEreNom.Name = "lblTitreEreNom"
        Me.lblTitreEreNom.Size = New System.Drawing.Size(64, 18)
        Me.lblTitreEreNom.TabIndex = 0
        Me.lblTitreEreNom.Text = "Nom/Pré."
        '
        'lblTitreEreAdr1
        '
        Appearance11.BackColor = System.Drawing.Color.Transparent
        Appearance11.ForeColor = System.Drawing.Color.Black
        Appearance11.ForeColorDisabled = System.Drawing.Color.Black
        Appearance11.TextHAlignAsString = "Left"
        Appearance11.TextVAlignAsString = "Middle"
        Me.lblTitreEreAdr1.Appearance = Appearance11
        Me.lblTitreEreAdr1.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreEreAdr1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreEreAdr1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreEreAdr1.Location = New System.Drawing.Point(6, 56)
        Me.lblTitreEreAdr1.Name = "lblTitreEreAdr1"
        Me.lblTitreEreAdr1.Size = New System.Drawing.Size(57, 18)
        Me.lblTitreEreAdr1.TabIndex = 0
        Me.lblTitreEreAdr1.Text = "Adresse"
        '
        'txtEreAdr2
        '
        Appearance12.BackColor = System.Drawing.SystemColors.Window
        Appearance12.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance12.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance12.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtEreAdr2.Appearance = Appearance12
        Me.txtEreAdr2.BackColor = System.Drawing.SystemColors.Window
        Me.txtEreAdr2.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.txtEreAdr2.Location = New System.Drawing.Point(54, 75)
        Me.txtEreAdr2.MaxLength = 30
        Me.txtEreAdr2.Name = "txtEreAdr2"
        Me.txtEreAdr2.Size = New System.Drawing.Size(219, 22)
        Me.txtEreAdr2.TabIndex = 4
        '
        'lblTitreEreCld
        '
        Appearance13.BackColor = System.Drawing.Color.Transparent
        Appearance13.ForeColor = System.Drawing.Color.Black
        Appearance13.ForeColorDisabled = System.Drawing.Color.Black
        Appearance13.TextHAlignAsString = "Left"
        Appearance13.TextVAlignAsString = "Middle"
        Me.lblTitreEreCld.Appearance = Appearance13
        Me.lblTitreEreCld.BackColorInternal = System.Drawing.Color.WhiteSmoke
        Me.lblTitreEreCld.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreEreCld.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreEreCld.Location = New System.Drawing.Point(6, 98)
        Me.lblTitreEreCld.Name = "lblTitreEreCld"
        Me.lblTitreEreCld.Size = New System.Drawing.Size(57, 18)
        Me.lblTitreEreCld.TabIndex = 0
        Me.lblTitreEreCld.Text = "CP / Ville"
        '
        'txtMail2
        '
        Appearance14.BackColor = System.Drawing.SystemColors.Window
        Appearance14.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance14.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance14.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtMail2.Appearance = Appearance14
        Me.txtMail2.BackColor = System.Drawing.SystemColors.Window
        Me.txtMail2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMail2.Location = New System.Drawing.Point(54, 166)
        Me.txtMail2.MaxLength = 50
        Me.txtMail2.Name = "txtMail2"
        Me.txtMail2.Size = New System.Drawing.Size(219, 22)
        Me.txtMail2.TabIndex = 10
        '
        'lblTitreTelDom
        '
        Appearance15.BackColor = System.Drawing.Color.Transparent
        Appearance15.ForeColor = System.Drawing.Color.Black
        Appearance15.ForeColorDisabled = System.Drawing.Color.Black
        Appearance15.TextHAlignAsString = "Left"
        Appearance15.TextVAlignAsString = "Middle"
        Me.lblTitreTelDom.Appearance = Appearance15
        Me.lblTitreTelDom.BackColorInternal = System.Drawing.Color.WhiteSmoke
        Me.lblTitreTelDom.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreTelDom.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreTelDom.Location = New System.Drawing.Point(6, 130)
        Me.lblTitreTelDom.Name = "lblTitreTelDom"
        Me.lblTitreTelDom.Size = New System.Drawing.Size(40, 18)
        Me.lblTitreTelDom.TabIndex = 0
        Me.lblTitreTelDom.Text = "Tél."
        '
        'lblTitreGsmTuteur
        '
        Appearance16.BackColor = System.Drawing.Color.Transparent
        Appearance16.ForeColor = System.Drawing.Color.Black
        Appearance16.ForeColorDisabled = System.Drawing.Color.Black
        Appearance16.TextHAlignAsString = "Left"
        Appearance16.TextVAlignAsString = "Middle"
        Me.lblTitreGsmTuteur.Appearance = Appearance16
        Me.lblTitreGsmTuteur.BackColorInternal = System.Drawing.Color.WhiteSmoke
        Me.lblTitreGsmTuteur.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGsmTuteur.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGsmTuteur.Location = New System.Drawing.Point(6, 150)
        Me.lblTitreGsmTuteur.Name = "lblTitreGsmTuteur"
        Me.lblTitreGsmTuteur.Size = New System.Drawing.Size(64, 18)
        Me.lblTitreGsmTuteur.TabIndex = 0
        Me.lblTitreGsmTuteur.Text = "Mobile"
        '
        'lblTitreEmail2
        '
        Appearance17.BackColor = System.Drawing.Color.Transparent
        Appearance17.ForeColor = System.Drawing.Color.Black
        Appearance17.ForeColorDisabled = System.Drawing.Color.Black
        Appearance17.TextHAlignAsString = "Left"
        Appearance17.TextVAlignAsString = "Middle"
        Me.lblTitreEmail2.Appearance = Appearance17
        Me.lblTitreEmail2.BackColorInternal = System.Drawing.Color.WhiteSmoke
        Me.lblTitreEmail2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreEmail2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreEmail2.Location = New System.Drawing.Point(6, 170)
        Me.lblTitreEmail2.Name = "lblTitreEmail2"
        Me.lblTitreEmail2.Size = New System.Drawing.Size(64, 18)
        Me.lblTitreEmail2.TabIndex = 0
        Me.lblTitreEmail2.Text = "e-Mail"
        '
        'tabPageTuteur2
        '
        Me.tabPageTuteur2.Controls.Add(Me.pnlTuteur2)
        Me.tabPageTuteur2.Location = New System.Drawing.Point(2, 24)
        Me.tabPageTuteur2.Name = "tabPageTuteur2"
        Me.tabPageTuteur2.Size = New System.Drawing.Size(277, 203)
        '
        'pnlTuteur2
        '
        Me.pnlTuteur2.BackColor = System.Drawing.Color.PaleGoldenrod
        Me.pnlTuteur2.Controls.Add(Me.UltraLabel2)
        Me.pnlTuteur2.Controls.Add(Me.txtGsmTuteurBis)
        Me.pnlTuteur2.Controls.Add(Me.txtTelBurBis)
        Me.pnlTuteur2.Controls.Add(Me.txtTelDomBis)
        Me.pnlTuteur2.Controls.Add(Me.txtEreCldBis)
        Me.pnlTuteur2.Controls.Add(Me.txtErePreBis)
        Me.pnlTuteur2.Controls.Add(Me.txtEreNomBis)
        Me.pnlTuteur2.Controls.Add(Me.txtEreAdr1Bis)
        Me.pnlTuteur2.Controls.Add(Me.lblTitreEreNomBis)
        Me.pnlTuteur2.Controls.Add(Me.lblTitreEreAdrBis)
        Me.pnlTuteur2.Controls.Add(Me.txtEreAdr2Bis)
        Me.pnlTuteur2.Controls.Add(Me.lblTitreEreCldBis)
        Me.pnlTuteur2.Controls.Add(Me.txtMail2Bis)
        Me.pnlTuteur2.Controls.Add(Me.lblTitreTelDomBis)
        Me.pnlTuteur2.Controls.Add(Me.lblTitreGsmTuteurBis)
        Me.pnlTuteur2.Controls.Add(Me.lblTitreEmail2Bis)
        Me.pnlTuteur2.Controls.Add(Me.txtErelComBis)
        Me.pnlTuteur2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTuteur2.Enabled = False
        Me.pnlTuteur2.Location = New System.Drawing.Point(0, 0)
        Me.pnlTuteur2.Name = "pnlTuteur2"
        Me.pnlTuteur2.Size = New System.Drawing.Size(277, 203)
        Me.pnlTuteur2.TabIndex = 1
        '
        'UltraLabel2
        '
        Appearance18.ForeColor = System.Drawing.Color.Teal
        Appearance18.ForeColorDisabled = System.Drawing.Color.Teal
        Appearance18.TextHAlignAsString = "Left"
        Appearance18.TextVAlignAsString = "Middle"
        Me.UltraLabel2.Appearance = Appearance18
        Me.UltraLabel2.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UltraLabel2.Location = New System.Drawing.Point(6, 8)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(268, 18)
        Me.UltraLabel2.TabIndex = 12
        Me.UltraLabel2.Text = "Coordonnées secondaires (pour information)"
        '
        'txtGsmTuteurBis
        '
        Appearance20.BackColor2 = System.Drawing.SystemColors.Window
        Appearance20.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance20.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance20.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtGsmTuteurBis.Appearance = Appearance20
        Me.txtGsmTuteurBis.Location = New System.Drawing.Point(54, 146)
        Me.txtGsmTuteurBis.MaxLength = 15
        Me.txtGsmTuteurBis.Name = "txtGsmTuteurBis"
        Me.txtGsmTuteurBis.Size = New System.Drawing.Size(219, 22)
        Me.txtGsmTuteurBis.TabIndex = 9
        '
        'txtTelBurBis
        '
        Appearance21.BackColor2 = System.Drawing.SystemColors.Window
        Appearance21.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance21.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance21.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtTelBurBis.Appearance = Appearance21
        Me.txtTelBurBis.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTelBurBis.Location = New System.Drawing.Point(174, 127)
        Me.txtTelBurBis.MaxLength = 20
        Me.txtTelBurBis.Name = "txtTelBurBis"
        Me.txtTelBurBis.Size = New System.Drawing.Size(99, 22)
        Me.txtTelBurBis.TabIndex = 8
        UltraToolTipInfo3.ToolTipText = "Téléphone bureau."
        Me.ToolTip.SetUltraToolTip(Me.txtTelBurBis, UltraToolTipInfo3)
        '
        'txtTelDomBis
        '
        Appearance22.BackColor = System.Drawing.SystemColors.Window
        Appearance22.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance22.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance22.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtTelDomBis.Appearance = Appearance22
        Me.txtTelDomBis.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.[String]
        Me.txtTelDomBis.InputMask = "## ## ## ## ##"
        Me.txtTelDomBis.Location = New System.Drawing.Point(54, 127)
        Me.txtTelDomBis.Name = "txtTelDomBis"
        Me.txtTelDomBis.Size = New System.Drawing.Size(121, 21)
        Me.txtTelDomBis.TabIndex = 7
        Me.txtTelDomBis.Text = "    "
        UltraToolTipInfo4.ToolTipText = "Téléphone domicile."
        Me.ToolTip.SetUltraToolTip(Me.txtTelDomBis, UltraToolTipInfo4)
        '
        'txtEreCldBis
        '
        Appearance23.BackColor = System.Drawing.SystemColors.Window
        Appearance23.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance23.ForeColor = System.Drawing.SystemColors.ControlText
        Appearance23.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtEreCldBis.Appearance = Appearance23
        Me.txtEreCldBis.BackColor = System.Drawing.SystemColors.Window
        Me.txtEreCldBis.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.txtEreCldBis.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtEreCldBis.Location = New System.Drawing.Point(54, 96)
        Me.txtEreCldBis.MaxLength = 6
        Me.txtEreCldBis.Name = "txtEreCldBis"
        Me.txtEreCldBis.Size = New System.Drawing.Size(61, 22)
        Me.txtEreCldBis.TabIndex = 5
        '
        'txtErePreBis
        '
        Appearance24.BackColor = System.Drawing.Color.White
        Appearance24.BackColor2 = System.Drawing.SystemColors.Window
        Appearance24.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance24.BackColorDisabled2 = System.Drawing.Color.White
        Appearance24.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance24.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtErePreBis.Appearance = Appearance24
        Me.txtErePreBis.BackColor = System.Drawing.Color.White
        Me.txtErePreBis.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.txtErePreBis.Location = New System.Drawing.Point(174, 33)
        Me.txtErePreBis.MaxLength = 30
        Me.txtErePreBis.Name = "txtErePreBis"
        Me.txtErePreBis.Size = New System.Drawing.Size(99, 22)
        Me.txtErePreBis.TabIndex = 2
        '
        'txtEreNomBis
        '
        Appearance25.BackColor = System.Drawing.Color.White
        Appearance25.BackColor2 = System.Drawing.SystemColors.Window
        Appearance25.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance25.BackColorDisabled2 = System.Drawing.Color.White
        Appearance25.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance25.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtEreNomBis.Appearance = Appearance25
        Me.txtEreNomBis.BackColor = System.Drawing.Color.White
        Me.txtEreNomBis.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtEreNomBis.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.txtEreNomBis.Location = New System.Drawing.Point(54, 33)
        Me.txtEreNomBis.MaxLength = 30
        Me.txtEreNomBis.Name = "txtEreNomBis"
        Me.txtEreNomBis.Size = New System.Drawing.Size(121, 22)
        Me.txtEreNomBis.TabIndex = 1
        '
        'txtEreAdr1Bis
        '
        Appearance26.BackColor2 = System.Drawing.SystemColors.Window
        Appearance26.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance26.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance26.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtEreAdr1Bis.Appearance = Appearance26
        Me.txtEreAdr1Bis.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.txtEreAdr1Bis.Location = New System.Drawing.Point(54, 54)
        Me.txtEreAdr1Bis.MaxLength = 30
        Me.txtEreAdr1Bis.Name = "txtEreAdr1Bis"
        Me.txtEreAdr1Bis.Size = New System.Drawing.Size(219, 22)
        Me.txtEreAdr1Bis.TabIndex = 3
        '
        'lblTitreEreNomBis
        '
        Appearance27.BackColor = System.Drawing.Color.Transparent
        Appearance27.ForeColor = System.Drawing.Color.Black
        Appearance27.ForeColorDisabled = System.Drawing.Color.Black
        Appearance27.TextHAlignAsString = "Left"
        Appearance27.TextVAlignAsString = "Middle"
        Me.lblTitreEreNomBis.Appearance = Appearance27
        Me.lblTitreEreNomBis.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreEreNomBis.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreEreNomBis.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreEreNomBis.Location = New System.Drawing.Point(6, 35)
        Me.lblTitreEreNomBis.Name = "lblTitreEreNomBis"
        Me.lblTitreEreNomBis.Size = New System.Drawing.Size(64, 18)
        Me.lblTitreEreNomBis.TabIndex = 0
        Me.lblTitreEreNomBis.Text = "Nom/Pré."
        '
        'lblTitreEreAdrBis
        '
        Appearance31.BackColor = System.Drawing.Color.Transparent
        Appearance31.ForeColor = System.Drawing.Color.Black
        Appearance31.ForeColorDisabled = System.Drawing.Color.Black
        Appearance31.TextHAlignAsString = "Left"
        Appearance31.TextVAlignAsString = "Middle"
        Me.lblTitreEreAdrBis.Appearance = Appearance31
        Me.lblTitreEreAdrBis.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreEreAdrBis.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreEreAdrBis.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreEreAdrBis.Location = New System.Drawing.Point(6, 56)
        Me.lblTitreEreAdrBis.Name = "lblTitreEreAdrBis"
        Me.lblTitreEreAdrBis.Size = New System.Drawing.Size(57, 18)
        Me.lblTitreEreAdrBis.TabIndex = 0
        Me.lblTitreEreAdrBis.Text = "Adresse"
        '
        'txtEreAdr2Bis
        '
        Appearance32.BackColor = System.Drawing.Color.White
        Appearance32.BackColor2 = System.Drawing.SystemColors.Window
        Appearance32.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance32.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance32.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtEreAdr2Bis.Appearance = Appearance32
        Me.txtEreAdr2Bis.BackColor = System.Drawing.Color.White
        Me.txtEreAdr2Bis.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.txtEreAdr2Bis.Location = New System.Drawing.Point(54, 75)
        Me.txtEreAdr2Bis.MaxLength = 30
        Me.txtEreAdr2Bis.Name = "txtEreAdr2Bis"
        Me.txtEreAdr2Bis.Size = New System.Drawing.Size(219, 22)
        Me.txtEreAdr2Bis.TabIndex = 4
        '
        'lblTitreEreCldBis
        '
        Appearance33.BackColor = System.Drawing.Color.Transparent
        Appearance33.ForeColor = System.Drawing.Color.Black
        Appearance33.ForeColorDisabled = System.Drawing.Color.Black
        Appearance33.TextHAlignAsString = "Left"
        Appearance33.TextVAlignAsString = "Middle"
        Me.lblTitreEreCldBis.Appearance = Appearance33
        Me.lblTitreEreCldBis.BackColorInternal = System.Drawing.Color.WhiteSmoke
        Me.lblTitreEreCldBis.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreEreCldBis.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreEreCldBis.Location = New System.Drawing.Point(6, 98)
        Me.lblTitreEreCldBis.Name = "lblTitreEreCldBis"
        Me.lblTitreEreCldBis.Size = New System.Drawing.Size(57, 18)
        Me.lblTitreEreCldBis.TabIndex = 0
        Me.lblTitreEreCldBis.Text = "CP / Ville"
        '
        'txtMail2Bis
        '
        Appearance34.BackColor2 = System.Drawing.SystemColors.Window
        Appearance34.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance34.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance34.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtMail2Bis.Appearance = Appearance34
        Me.txtMail2Bis.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMail2Bis.Location = New System.Drawing.Point(54, 166)
        Me.txtMail2Bis.MaxLength = 50
        Me.txtMail2Bis.Name = "txtMail2Bis"
        Me.txtMail2Bis.Size = New System.Drawing.Size(219, 22)
        Me.txtMail2Bis.TabIndex = 10
        '
        'lblTitreTelDomBis
        '
        Appearance35.BackColor = System.Drawing.Color.Transparent
        Appearance35.ForeColor = System.Drawing.Color.Black
        Appearance35.ForeColorDisabled = System.Drawing.Color.Black
        Appearance35.TextHAlignAsString = "Left"
        Appearance35.TextVAlignAsString = "Middle"
        Me.lblTitreTelDomBis.Appearance = Appearance35
        Me.lblTitreTelDomBis.BackColorInternal = System.Drawing.Color.WhiteSmoke
        Me.lblTitreTelDomBis.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreTelDomBis.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreTelDomBis.Location = New System.Drawing.Point(6, 130)
        Me.lblTitreTelDomBis.Name = "lblTitreTelDomBis"
        Me.lblTitreTelDomBis.Size = New System.Drawing.Size(40, 18)
        Me.lblTitreTelDomBis.TabIndex = 0
        Me.lblTitreTelDomBis.Text = "Tél."
        '
        'lblTitreGsmTuteurBis
        '
        Appearance36.BackColor = System.Drawing.Color.Transparent
        Appearance36.ForeColor = System.Drawing.Color.Black
        Appearance36.ForeColorDisabled = System.Drawing.Color.Black
        Appearance36.TextHAlignAsString = "Left"
        Appearance36.TextVAlignAsString = "Middle"
        Me.lblTitreGsmTuteurBis.Appearance = Appearance36
        Me.lblTitreGsmTuteurBis.BackColorInternal = System.Drawing.Color.WhiteSmoke
        Me.lblTitreGsmTuteurBis.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGsmTuteurBis.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGsmTuteurBis.Location = New System.Drawing.Point(6, 150)
        Me.lblTitreGsmTuteurBis.Name = "lblTitreGsmTuteurBis"
        Me.lblTitreGsmTuteurBis.Size = New System.Drawing.Size(64, 18)
        Me.lblTitreGsmTuteurBis.TabIndex = 0
        Me.lblTitreGsmTuteurBis.Text = "Mobile"
        '
        'lblTitreEmail2Bis
        '
        Appearance37.BackColor = System.Drawing.Color.Transparent
        Appearance37.ForeColor = System.Drawing.Color.Black
        Appearance37.ForeColorDisabled = System.Drawing.Color.Black
        Appearance37.TextHAlignAsString = "Left"
        Appearance37.TextVAlignAsString = "Middle"
        Me.lblTitreEmail2Bis.Appearance = Appearance37
        Me.lblTitreEmail2Bis.BackColorInternal = System.Drawing.Color.WhiteSmoke
        Me.lblTitreEmail2Bis.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreEmail2Bis.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreEmail2Bis.Location = New System.Drawing.Point(6, 170)
        Me.lblTitreEmail2Bis.Name = "lblTitreEmail2Bis"
        Me.lblTitreEmail2Bis.Size = New System.Drawing.Size(64, 18)
        Me.lblTitreEmail2Bis.TabIndex = 0
        Me.lblTitreEmail2Bis.Text = "e-Mail"
        '
        'txtErelComBis
        '
        Appearance38.BackColor2 = System.Drawing.SystemColors.Window
        Appearance38.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance38.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance38.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtErelComBis.Appearance = Appearance38
        Me.txtErelComBis.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.txtErelComBis.Location = New System.Drawing.Point(114, 96)
        Me.txtErelComBis.MaxLength = 30
        Me.txtErelComBis.Name = "txtErelComBis"
        Me.txtErelComBis.Size = New System.Drawing.Size(159, 22)
        Me.txtErelComBis.TabIndex = 6
        '
        'chkCartePass
        '
        Appearance39.ForeColor = System.Drawing.Color.Maroon
        Appearance39.ForeColorDisabled = System.Drawing.Color.Maroon
        Me.chkCartePass.Appearance = Appearance39
        Me.chkCartePass.BackColor = System.Drawing.Color.Transparent
        Me.chkCartePass.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkCartePass.Location = New System.Drawing.Point(178, 15)
        Me.chkCartePass.Name = "chkCartePass"
        Me.chkCartePass.Size = New System.Drawing.Size(90, 18)
        Me.chkCartePass.TabIndex = 4
        Me.chkCartePass.Text = "Carte Passe"
        UltraToolTipInfo5.ToolTipText = "Cochez cette case pour que cette carte soit une carte passe."
        Me.ToolTip.SetUltraToolTip(Me.chkCartePass, UltraToolTipInfo5)
        '
        'lblTitreIdentiteGeneral
        '
        Appearance40.BackColor = System.Drawing.Color.Transparent
        Appearance40.ForeColor = System.Drawing.Color.Navy
        Appearance40.ForeColorDisabled = System.Drawing.Color.Navy
        Me.lblTitreIdentiteGeneral.Appearance = Appearance40
        Me.lblTitreIdentiteGeneral.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreIdentiteGeneral.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreIdentiteGeneral.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreIdentiteGeneral.Location = New System.Drawing.Point(50, 15)
        Me.lblTitreIdentiteGeneral.Name = "lblTitreIdentiteGeneral"
        Me.lblTitreIdentiteGeneral.Size = New System.Drawing.Size(105, 18)
        Me.lblTitreIdentiteGeneral.TabIndex = 3
        Me.lblTitreIdentiteGeneral.Text = "Identité"
        '
        'UltraPictureBox1
        '
        Appearance41.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.Appearance = Appearance41
        Me.UltraPictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox1.Image = CType(resources.GetObject("UltraPictureBox1.Image"), Object)
        Me.UltraPictureBox1.Location = New System.Drawing.Point(10, 3)
        Me.UltraPictureBox1.Name = "UltraPictureBox1"
        Me.UltraPictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.UltraPictureBox1.TabIndex = 2
        '
        'xgrpCorrespondant
        '
        Appearance42.BackColor = System.Drawing.Color.Transparent
        Me.xgrpCorrespondant.Appearance = Appearance42
        Me.xgrpCorrespondant.BackColorInternal = System.Drawing.Color.WhiteSmoke
        Me.xgrpCorrespondant.Controls.Add(Me.pnlCorrespondant)
        Me.xgrpCorrespondant.Expanded = False
        Me.xgrpCorrespondant.ExpandedSize = New System.Drawing.Size(298, 58)
        Me.xgrpCorrespondant.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.xgrpCorrespondant.Location = New System.Drawing.Point(272, 12)
        Me.xgrpCorrespondant.Name = "xgrpCorrespondant"
        Me.xgrpCorrespondant.Size = New System.Drawing.Size(298, 21)
        Me.xgrpCorrespondant.TabIndex = 12
        Me.xgrpCorrespondant.Text = "Correspondant"
        Me.xgrpCorrespondant.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.xgrpCorrespondant.Visible = False
        '
        'pnlCorrespondant
        '
        Me.pnlCorrespondant.Controls.Add(Me.lblTitreCorresFin)
        Me.pnlCorrespondant.Controls.Add(Me.dtCorresDebut)
        Me.pnlCorrespondant.Controls.Add(Me.lblTitreCorresDebut)
        Me.pnlCorrespondant.Controls.Add(Me.dtCorresFin)
        Me.pnlCorrespondant.Location = New System.Drawing.Point(-10000, -10000)
        Me.pnlCorrespondant.Name = "pnlCorrespondant"
        Me.pnlCorrespondant.Size = New System.Drawing.Size(292, 36)
        Me.pnlCorrespondant.TabIndex = 0
        Me.pnlCorrespondant.Visible = False
        '
        'lblTitreCorresFin
        '
        Appearance43.ForeColor = System.Drawing.Color.Black
        Appearance43.ForeColorDisabled = System.Drawing.Color.Black
        Appearance43.TextHAlignAsString = "Left"
        Appearance43.TextVAlignAsString = "Middle"
        Me.lblTitreCorresFin.Appearance = Appearance43
        Me.lblTitreCorresFin.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreCorresFin.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreCorresFin.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreCorresFin.Location = New System.Drawing.Point(153, 10)
        Me.lblTitreCorresFin.Name = "lblTitreCorresFin"
        Me.lblTitreCorresFin.Size = New System.Drawing.Size(21, 18)
        Me.lblTitreCorresFin.TabIndex = 0
        Me.lblTitreCorresFin.Text = "Au"
        '
        'dtCorresDebut
        '
        Appearance44.BackColor = System.Drawing.SystemColors.Window
        Appearance44.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance44.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance44.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.dtCorresDebut.Appearance = Appearance44
        Me.dtCorresDebut.DateTime = New Date(2005, 8, 23, 0, 0, 0, 0)
        Me.dtCorresDebut.Location = New System.Drawing.Point(58, 6)
        Me.dtCorresDebut.Name = "dtCorresDebut"
        Me.dtCorresDebut.Size = New System.Drawing.Size(82, 22)
        Me.dtCorresDebut.TabIndex = 1
        Me.dtCorresDebut.Value = New Date(2005, 8, 23, 0, 0, 0, 0)
        '
        'lblTitreCorresDebut
        '
        Appearance45.ForeColor = System.Drawing.Color.Black
        Appearance45.ForeColorDisabled = System.Drawing.Color.Black
        Appearance45.TextHAlignAsString = "Left"
        Appearance45.TextVAlignAsString = "Middle"
        Me.lblTitreCorresDebut.Appearance = Appearance45
        Me.lblTitreCorresDebut.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreCorresDebut.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreCorresDebut.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreCorresDebut.Location = New System.Drawing.Point(31, 8)
        Me.lblTitreCorresDebut.Name = "lblTitreCorresDebut"
        Me.lblTitreCorresDebut.Size = New System.Drawing.Size(24, 18)
        Me.lblTitreCorresDebut.TabIndex = 0
        Me.lblTitreCorresDebut.Text = "Du"
        '
        'dtCorresFin
        '
        Appearance46.BackColor = System.Drawing.SystemColors.Window
        Appearance46.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance46.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance46.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.dtCorresFin.Appearance = Appearance46
        Me.dtCorresFin.DateTime = New Date(2005, 8, 23, 0, 0, 0, 0)
        Me.dtCorresFin.Location = New System.Drawing.Point(180, 6)
        Me.dtCorresFin.Name = "dtCorresFin"
        Me.dtCorresFin.Size = New System.Drawing.Size(82, 22)
        Me.dtCorresFin.TabIndex = 2
        Me.dtCorresFin.Value = New Date(2005, 8, 23, 0, 0, 0, 0)
        '
        'xgrpIdentifiant
        '
        Appearance47.BackColor = System.Drawing.Color.Transparent
        Me.xgrpIdentifiant.Appearance = Appearance47
        Me.xgrpIdentifiant.BackColorInternal = System.Drawing.Color.WhiteSmoke
        Appearance48.BackColor = System.Drawing.SystemColors.Window
        Me.xgrpIdentifiant.ContentAreaAppearance = Appearance48
        Me.xgrpIdentifiant.Controls.Add(Me.pnlIdentifiant)
        Me.xgrpIdentifiant.ExpandedSize = New System.Drawing.Size(253, 174)
        Me.xgrpIdentifiant.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.xgrpIdentifiant.Location = New System.Drawing.Point(7, 36)
        Me.xgrpIdentifiant.Name = "xgrpIdentifiant"
        Me.xgrpIdentifiant.Size = New System.Drawing.Size(253, 174)
        Me.xgrpIdentifiant.TabIndex = 9
        Me.xgrpIdentifiant.Text = "Identifiants"
        '
        'pnlIdentifiant
        '
        Me.pnlIdentifiant.Controls.Add(Me.lblTitreIne)
        Me.pnlIdentifiant.Controls.Add(Me.txtEleNoet)
        Me.pnlIdentifiant.Controls.Add(Me.lblTitrePwd)
        Me.pnlIdentifiant.Controls.Add(Me.txtIne)
        Me.pnlIdentifiant.Controls.Add(Me.txtCarte2)
        Me.pnlIdentifiant.Controls.Add(Me.lblTitreCarte2)
        Me.pnlIdentifiant.Controls.Add(Me.txtPhoto)
        Me.pnlIdentifiant.Controls.Add(Me.lblTitreIdentifiant)
        Me.pnlIdentifiant.Controls.Add(Me.txtEreNo)
        Me.pnlIdentifiant.Controls.Add(Me.lblTitrePhoto)
        Me.pnlIdentifiant.Controls.Add(Me.lblTitreAnnexe)
        Me.pnlIdentifiant.Controls.Add(Me.txtIdentifiant)
        Me.pnlIdentifiant.Controls.Add(Me.txtAnnexe)
        Me.pnlIdentifiant.Controls.Add(Me.lblTitreEreNo)
        Me.pnlIdentifiant.Controls.Add(Me.txtPwd)
        Me.pnlIdentifiant.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlIdentifiant.Location = New System.Drawing.Point(3, 19)
        Me.pnlIdentifiant.Name = "pnlIdentifiant"
        Me.pnlIdentifiant.Size = New System.Drawing.Size(247, 152)
        Me.pnlIdentifiant.TabIndex = 0
        '
        'lblTitreIne
        '
        Appearance49.ForeColor = System.Drawing.Color.Black
        Appearance49.ForeColorDisabled = System.Drawing.Color.Black
        Appearance49.TextHAlignAsString = "Left"
        Appearance49.TextVAlignAsString = "Middle"
        Me.lblTitreIne.Appearance = Appearance49
        Me.lblTitreIne.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreIne.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreIne.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreIne.Location = New System.Drawing.Point(8, 44)
        Me.lblTitreIne.Name = "lblTitreIne"
        Me.lblTitreIne.Size = New System.Drawing.Size(67, 18)
        Me.lblTitreIne.TabIndex = 8
        Me.lblTitreIne.Text = "I.N.E."
        UltraToolTipInfo6.ToolTipText = "Identifiant National Etudiant (unique pour toute la scolarité de l'élève)"
        Me.ToolTip.SetUltraToolTip(Me.lblTitreIne, UltraToolTipInfo6)
        '
        'txtEleNoet
        '
        Appearance50.BackColor = System.Drawing.SystemColors.Window
        Appearance50.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance50.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance50.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtEleNoet.Appearance = Appearance50
        Me.txtEleNoet.BackColor = System.Drawing.SystemColors.Window
        Me.txtEleNoet.Location = New System.Drawing.Point(75, 63)
        Me.txtEleNoet.MaxLength = 5
        Me.txtEleNoet.Name = "txtEleNoet"
        Me.txtEleNoet.Size = New System.Drawing.Size(83, 22)
        Me.txtEleNoet.TabIndex = 0
        UltraToolTipInfo7.ToolTipText = "Identifiant SCONET/SIECLE de l'élève."
        Me.ToolTip.SetUltraToolTip(Me.txtEleNoet, UltraToolTipInfo7)
        '
        'lblTitrePwd
        '
        Appearance51.ForeColor = System.Drawing.Color.Black
        Appearance51.ForeColorDisabled = System.Drawing.Color.Black
        Appearance51.TextHAlignAsString = "Left"
        Appearance51.TextVAlignAsString = "Middle"
        Me.lblTitrePwd.Appearance = Appearance51
        Me.lblTitrePwd.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitrePwd.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitrePwd.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitrePwd.Location = New System.Drawing.Point(8, 127)
        Me.lblTitrePwd.Name = "lblTitrePwd"
        Me.lblTitrePwd.Size = New System.Drawing.Size(67, 18)
        Me.lblTitrePwd.TabIndex = 6
        Me.lblTitrePwd.Text = "Passe"
        '
        'txtIne
        '
        Appearance52.BackColor = System.Drawing.SystemColors.Window
        Appearance52.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance52.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance52.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtIne.Appearance = Appearance52
        Me.txtIne.BackColor = System.Drawing.SystemColors.Window
        Me.txtIne.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtIne.Location = New System.Drawing.Point(75, 42)
        Me.txtIne.MaxLength = 11
        Me.txtIne.Name = "txtIne"
        Me.txtIne.Size = New System.Drawing.Size(164, 22)
        Me.txtIne.TabIndex = 9
        UltraToolTipInfo8.ToolTipText = "Identifiant National Etudiant (unique pour toute la scolarité de l'élève)"
        Me.ToolTip.SetUltraToolTip(Me.txtIne, UltraToolTipInfo8)
        '
        'txtCarte2
        '
        Appearance53.BackColor = System.Drawing.SystemColors.Window
        Appearance53.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance53.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance53.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtCarte2.Appearance = Appearance53
        Me.txtCarte2.BackColor = System.Drawing.SystemColors.Window
        Me.txtCarte2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCarte2.Location = New System.Drawing.Point(75, 0)
        Me.txtCarte2.MaxLength = 20
        Me.txtCarte2.Name = "txtCarte2"
        Me.txtCarte2.Size = New System.Drawing.Size(164, 22)
        Me.txtCarte2.TabIndex = 1
        UltraToolTipInfo9.ToolTipText = "Dans le cas ou une 2ème carte non LorbeVo est affectée."
        Me.ToolTip.SetUltraToolTip(Me.txtCarte2, UltraToolTipInfo9)
        '
        'lblTitreCarte2
        '
        Appearance54.ForeColor = System.Drawing.Color.Black
        Appearance54.ForeColorDisabled = System.Drawing.Color.Black
        Appearance54.TextHAlignAsString = "Left"
        Appearance54.TextVAlignAsString = "Middle"
        Me.lblTitreCarte2.Appearance = Appearance54
        Me.lblTitreCarte2.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreCarte2.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreCarte2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreCarte2.Location = New System.Drawing.Point(8, 2)
        Me.lblTitreCarte2.Name = "lblTitreCarte2"
        Me.lblTitreCarte2.Size = New System.Drawing.Size(62, 18)
        Me.lblTitreCarte2.TabIndex = 0
        Me.lblTitreCarte2.Text = "2nd Carte"
        '
        'txtPhoto
        '
        Appearance55.BackColor = System.Drawing.SystemColors.Window
        Appearance55.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance55.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance55.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Appearance55.TextTrimming = CType(4, Infragistics.Win.TextTrimming)
        Me.txtPhoto.Appearance = Appearance55
        Me.txtPhoto.BackColor = System.Drawing.SystemColors.Window
        EditorButton1.AccessibleDescription = "Parcourir"
        EditorButton1.AccessibleName = "Parcourir"
        EditorButton1.ButtonStyle = Infragistics.Win.UIElementButtonStyle.VisualStudio2005Button
        EditorButton1.Key = "Parcourir"
        EditorButton1.Text = "..."
        Appearance19.Image = CType(resources.GetObject("Appearance19.Image"), Object)
        EditorButton2.Appearance = Appearance19
        EditorButton2.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Button3D
        EditorButton2.Key = "Photo"
        EditorButton2.Text = " "
        Me.txtPhoto.ButtonsRight.Add(EditorButton1)
        Me.txtPhoto.ButtonsRight.Add(EditorButton2)
        Me.txtPhoto.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPhoto.Location = New System.Drawing.Point(75, 105)
        Me.txtPhoto.Name = "txtPhoto"
        Me.txtPhoto.Size = New System.Drawing.Size(164, 22)
        Me.txtPhoto.TabIndex = 5
        UltraToolTipInfo10.ToolTipText = "Chemin de la photo."
        Me.ToolTip.SetUltraToolTip(Me.txtPhoto, UltraToolTipInfo10)
        '
        'lblTitreIdentifiant
        '
        Appearance56.ForeColor = System.Drawing.Color.Black
        Appearance56.ForeColorDisabled = System.Drawing.Color.Black
        Appearance56.TextHAlignAsString = "Left"
        Appearance56.TextVAlignAsString = "Middle"
        Me.lblTitreIdentifiant.Appearance = Appearance56
        Me.lblTitreIdentifiant.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreIdentifiant.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreIdentifiant.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreIdentifiant.Location = New System.Drawing.Point(8, 23)
        Me.lblTitreIdentifiant.Name = "lblTitreIdentifiant"
        Me.lblTitreIdentifiant.Size = New System.Drawing.Size(67, 18)
        Me.lblTitreIdentifiant.TabIndex = 0
        Me.lblTitreIdentifiant.Text = "Identifiant"
        '
        'txtEreNo
        '
        Appearance57.BackColor = System.Drawing.SystemColors.Window
        Appearance57.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance57.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance57.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtEreNo.Appearance = Appearance57
        Me.txtEreNo.BackColor = System.Drawing.SystemColors.Window
        Me.txtEreNo.Location = New System.Drawing.Point(157, 63)
        Me.txtEreNo.MaxLength = 5
        Me.txtEreNo.Name = "txtEreNo"
        Me.txtEreNo.Size = New System.Drawing.Size(82, 22)
        Me.txtEreNo.TabIndex = 3
        UltraToolTipInfo11.ToolTipText = "Identifiant GEP du responsable principal (n'est plus utilisé)."
        Me.ToolTip.SetUltraToolTip(Me.txtEreNo, UltraToolTipInfo11)
        '
        'lblTitrePhoto
        '
        Appearance58.ForeColor = System.Drawing.Color.Black
        Appearance58.ForeColorDisabled = System.Drawing.Color.Black
        Appearance58.TextHAlignAsString = "Left"
        Appearance58.TextVAlignAsString = "Middle"
        Me.lblTitrePhoto.Appearance = Appearance58
        Me.lblTitrePhoto.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitrePhoto.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitrePhoto.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitrePhoto.Location = New System.Drawing.Point(8, 107)
        Me.lblTitrePhoto.Name = "lblTitrePhoto"
        Me.lblTitrePhoto.Size = New System.Drawing.Size(62, 18)
        Me.lblTitrePhoto.TabIndex = 0
        Me.lblTitrePhoto.Text = "Photo"
        '
        'lblTitreAnnexe
        '
        Appearance59.ForeColor = System.Drawing.Color.Black
        Appearance59.ForeColorDisabled = System.Drawing.Color.Black
        Appearance59.TextHAlignAsString = "Left"
        Appearance59.TextVAlignAsString = "Middle"
        Me.lblTitreAnnexe.Appearance = Appearance59
        Me.lblTitreAnnexe.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreAnnexe.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreAnnexe.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreAnnexe.Location = New System.Drawing.Point(8, 87)
        Me.lblTitreAnnexe.Name = "lblTitreAnnexe"
        Me.lblTitreAnnexe.Size = New System.Drawing.Size(62, 18)
        Me.lblTitreAnnexe.TabIndex = 0
        Me.lblTitreAnnexe.Text = "Autre info"
        '
        'txtIdentifiant
        '
        Appearance60.BackColor = System.Drawing.SystemColors.Window
        Appearance60.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance60.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance60.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtIdentifiant.Appearance = Appearance60
        Me.txtIdentifiant.BackColor = System.Drawing.SystemColors.Window
        Me.txtIdentifiant.Location = New System.Drawing.Point(75, 21)
        Me.txtIdentifiant.MaxLength = 15
        Me.txtIdentifiant.Name = "txtIdentifiant"
        Me.txtIdentifiant.Size = New System.Drawing.Size(164, 22)
        Me.txtIdentifiant.TabIndex = 2
        '
        'txtAnnexe
        '
        Appearance61.BackColor = System.Drawing.SystemColors.Window
        Appearance61.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance61.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance61.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtAnnexe.Appearance = Appearance61
        Me.txtAnnexe.BackColor = System.Drawing.SystemColors.Window
        Me.txtAnnexe.Location = New System.Drawing.Point(75, 84)
        Me.txtAnnexe.MaxLength = 20
        Me.txtAnnexe.Name = "txtAnnexe"
        Me.txtAnnexe.Size = New System.Drawing.Size(164, 22)
        Me.txtAnnexe.TabIndex = 4
        UltraToolTipInfo12.ToolTipText = "Autre information d'identification."
        Me.ToolTip.SetUltraToolTip(Me.txtAnnexe, UltraToolTipInfo12)
        '
        'lblTitreEreNo
        '
        Appearance62.ForeColor = System.Drawing.Color.Black
        Appearance62.ForeColorDisabled = System.Drawing.Color.Black
        Appearance62.TextHAlignAsString = "Left"
        Appearance62.TextVAlignAsString = "Middle"
        Me.lblTitreEreNo.Appearance = Appearance62
        Me.lblTitreEreNo.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreEreNo.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreEreNo.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreEreNo.Location = New System.Drawing.Point(8, 60)
        Me.lblTitreEreNo.Name = "lblTitreEreNo"
        Me.lblTitreEreNo.Size = New System.Drawing.Size(72, 25)
        Me.lblTitreEreNo.TabIndex = 0
        Me.lblTitreEreNo.Text = "Id. Sconet  / Siècle"
        '
        'txtPwd
        '
        Appearance63.BackColor = System.Drawing.SystemColors.Window
        Appearance63.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance63.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance63.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtPwd.Appearance = Appearance63
        Me.txtPwd.BackColor = System.Drawing.SystemColors.Window
        Appearance28.Image = CType(resources.GetObject("Appearance28.Image"), Object)
        EditorButton3.Appearance = Appearance28
        EditorButton3.Key = "MakePass"
        Appearance29.Image = CType(resources.GetObject("Appearance29.Image"), Object)
        EditorButton4.Appearance = Appearance29
        EditorButton4.Key = "Print"
        Appearance30.Image = CType(resources.GetObject("Appearance30.Image"), Object)
        EditorButton5.Appearance = Appearance30
        EditorButton5.ButtonStyle = Infragistics.Win.UIElementButtonStyle.VisualStudio2005Button
        EditorButton5.Key = "ViewPass"
        Me.txtPwd.ButtonsRight.Add(EditorButton3)
        Me.txtPwd.ButtonsRight.Add(EditorButton4)
        Me.txtPwd.ButtonsRight.Add(EditorButton5)
        Me.txtPwd.Location = New System.Drawing.Point(75, 125)
        Me.txtPwd.MaxLength = 10
        Me.txtPwd.Name = "txtPwd"
        Me.txtPwd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPwd.Size = New System.Drawing.Size(164, 22)
        Me.txtPwd.TabIndex = 7
        UltraToolTipInfo13.ToolTipText = "Mot de passe pour l'utilisation de la Borne tactile LorbeVo (Kiosk)."
        Me.ToolTip.SetUltraToolTip(Me.txtPwd, UltraToolTipInfo13)
        '
        'xgrpResponsable
        '
        Appearance64.BackColor = System.Drawing.Color.Transparent
        Me.xgrpResponsable.Appearance = Appearance64
        Me.xgrpResponsable.BackColorInternal = System.Drawing.Color.Transparent
        Me.xgrpResponsable.Controls.Add(Me.UltraExpandableGroupBoxPanel1)
        Me.xgrpResponsable.ExpandedSize = New System.Drawing.Size(298, 320)
        Me.xgrpResponsable.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.xgrpResponsable.Location = New System.Drawing.Point(272, 36)
        Me.xgrpResponsable.Name = "xgrpResponsable"
        Me.xgrpResponsable.Size = New System.Drawing.Size(298, 320)
        Me.xgrpResponsable.TabIndex = 11
        Me.xgrpResponsable.Text = "Responsables"
        Me.xgrpResponsable.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'UltraExpandableGroupBoxPanel1
        '
        Me.UltraExpandableGroupBoxPanel1.Controls.Add(Me.tabTuteur)
        Me.UltraExpandableGroupBoxPanel1.Controls.Add(Me.lnkPermuteResponsable)
        Me.UltraExpandableGroupBoxPanel1.Controls.Add(Me.lnkImportResponsable)
        Me.UltraExpandableGroupBoxPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraExpandableGroupBoxPanel1.Location = New System.Drawing.Point(3, 19)
        Me.UltraExpandableGroupBoxPanel1.Name = "UltraExpandableGroupBoxPanel1"
        Me.UltraExpandableGroupBoxPanel1.Size = New System.Drawing.Size(292, 298)
        Me.UltraExpandableGroupBoxPanel1.TabIndex = 0
        '
        'tabTuteur
        '
        Appearance65.BackColor = System.Drawing.Color.Transparent
        Appearance65.FontData.BoldAsString = "False"
        Appearance65.ForeColor = System.Drawing.SystemColors.ControlText
        Appearance65.ForeColorDisabled = System.Drawing.SystemColors.ControlText
        Me.tabTuteur.Appearance = Appearance65
        Me.tabTuteur.BackColorInternal = System.Drawing.SystemColors.Control
        Appearance66.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance66.ThemedElementAlpha = Infragistics.Win.Alpha.Opaque
        Me.tabTuteur.ClientAreaAppearance = Appearance66
        Me.tabTuteur.Controls.Add(Me.UltraTabSharedControlsPage3)
        Me.tabTuteur.Controls.Add(Me.tabPageTuteur1)
        Me.tabTuteur.Controls.Add(Me.tabPageTuteur2)
        Me.tabTuteur.Location = New System.Drawing.Point(6, 13)
        Me.tabTuteur.MinTabWidth = 138
        Me.tabTuteur.Name = "tabTuteur"
        Appearance67.FontData.BoldAsString = "True"
        Me.tabTuteur.SelectedTabAppearance = Appearance67
        Me.tabTuteur.SharedControlsPage = Me.UltraTabSharedControlsPage3
        Me.tabTuteur.Size = New System.Drawing.Size(281, 229)
        Me.tabTuteur.TabIndex = 1
        UltraTab1.Key = "Tuteur1"
        UltraTab1.TabPage = Me.tabPageTuteur1
        UltraTab1.Text = "Responsable 1"
        UltraTab1.ToolTipText = "Informations principales utilisées pour les correspondances"
        UltraTab2.Key = "Tuteur2"
        UltraTab2.TabPage = Me.tabPageTuteur2
        UltraTab2.Text = "Responsable 2"
        UltraTab2.ToolTipText = "Informations secondaires"
        Me.tabTuteur.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2})
        Me.tabTuteur.ViewStyle = CType(3, Infragistics.Win.UltraWinTabControl.ViewStyle)
        '
        'UltraTabSharedControlsPage3
        '
        Me.UltraTabSharedControlsPage3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage3.Name = "UltraTabSharedControlsPage3"
        Me.UltraTabSharedControlsPage3.Size = New System.Drawing.Size(277, 203)
        '
        'lnkPermuteResponsable
        '
        Me.lnkPermuteResponsable.BackColor = System.Drawing.Color.Transparent
        Me.lnkPermuteResponsable.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkPermuteResponsable.Location = New System.Drawing.Point(6, 272)
        Me.lnkPermuteResponsable.Name = "lnkPermuteResponsable"
        Me.lnkPermuteResponsable.Size = New System.Drawing.Size(256, 15)
        Me.lnkPermuteResponsable.TabIndex = 2
        Me.lnkPermuteResponsable.TabStop = True
        Me.lnkPermuteResponsable.Tag = "True"
        Me.lnkPermuteResponsable.Text = "Permuter coordonnées  Principales / Secondaires"
        Me.lnkPermuteResponsable.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lnkImportResponsable
        '
        Me.lnkImportResponsable.BackColor = System.Drawing.Color.Transparent
        Me.lnkImportResponsable.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkImportResponsable.Location = New System.Drawing.Point(6, 251)
        Me.lnkImportResponsable.Name = "lnkImportResponsable"
        Me.lnkImportResponsable.Size = New System.Drawing.Size(256, 15)
        Me.lnkImportResponsable.TabIndex = 2
        Me.lnkImportResponsable.TabStop = True
        Me.lnkImportResponsable.Text = "Récupérer les informations du Frère ou de la Soeur"
        Me.lnkImportResponsable.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'xgrpInfoAnnexe
        '
        Appearance68.BackColor = System.Drawing.Color.Transparent
        Me.xgrpInfoAnnexe.Appearance = Appearance68
        Me.xgrpInfoAnnexe.BackColorInternal = System.Drawing.Color.WhiteSmoke
        Me.xgrpInfoAnnexe.Controls.Add(Me.pnlInfoAnnexe)
        Me.xgrpInfoAnnexe.ExpandedSize = New System.Drawing.Size(253, 145)
        Me.xgrpInfoAnnexe.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.xgrpInfoAnnexe.Location = New System.Drawing.Point(7, 211)
        Me.xgrpInfoAnnexe.Name = "xgrpInfoAnnexe"
        Me.xgrpInfoAnnexe.Size = New System.Drawing.Size(253, 145)
        Me.xgrpInfoAnnexe.TabIndex = 10
        Me.xgrpInfoAnnexe.Text = "Autres informations"
        '
        'pnlInfoAnnexe
        '
        Me.pnlInfoAnnexe.Controls.Add(Me.pnlGeneralInfo)
        Me.pnlInfoAnnexe.Controls.Add(Me.txtGsm)
        Me.pnlInfoAnnexe.Controls.Add(Me.dtDateSortie)
        Me.pnlInfoAnnexe.Controls.Add(Me.lblTitreDateSortie)
        Me.pnlInfoAnnexe.Controls.Add(Me.lblTitreGsm)
        Me.pnlInfoAnnexe.Controls.Add(Me.lblTitreMail1)
        Me.pnlInfoAnnexe.Controls.Add(Me.txtWeb)
        Me.pnlInfoAnnexe.Controls.Add(Me.lblTitreWeb)
        Me.pnlInfoAnnexe.Controls.Add(Me.txtMail1)
        Me.pnlInfoAnnexe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlInfoAnnexe.Location = New System.Drawing.Point(3, 19)
        Me.pnlInfoAnnexe.Name = "pnlInfoAnnexe"
        Me.pnlInfoAnnexe.Size = New System.Drawing.Size(247, 123)
        Me.pnlInfoAnnexe.TabIndex = 0
        '
        'pnlGeneralInfo
        '
        Me.pnlGeneralInfo.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlGeneralInfo.Controls.Add(Me.chkRedoublant)
        Me.pnlGeneralInfo.Controls.Add(Me.chkCasParticulier)
        Me.pnlGeneralInfo.Controls.Add(Me.UltraCheckEditor6)
        Me.pnlGeneralInfo.Controls.Add(Me.UltraCheckEditor5)
        Me.pnlGeneralInfo.Location = New System.Drawing.Point(11, 83)
        Me.pnlGeneralInfo.Name = "pnlGeneralInfo"
        Me.pnlGeneralInfo.Size = New System.Drawing.Size(214, 45)
        Me.pnlGeneralInfo.TabIndex = 5
        '
        'chkRedoublant
        '
        Appearance69.ForeColor = System.Drawing.SystemColors.ControlText
        Appearance69.ForeColorDisabled = System.Drawing.SystemColors.ControlText
        Me.chkRedoublant.Appearance = Appearance69
        Me.chkRedoublant.BackColor = System.Drawing.Color.Transparent
        Me.chkRedoublant.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkRedoublant.Location = New System.Drawing.Point(3, 20)
        Me.chkRedoublant.Name = "chkRedoublant"
        Me.chkRedoublant.Size = New System.Drawing.Size(93, 18)
        Me.chkRedoublant.TabIndex = 2
        Me.chkRedoublant.Text = "Redoublant"
        '
        'chkCasParticulier
        '
        Appearance70.ForeColor = System.Drawing.SystemColors.ControlText
        Appearance70.ForeColorDisabled = System.Drawing.SystemColors.ControlText
        Me.chkCasParticulier.Appearance = Appearance70
        Me.chkCasParticulier.BackColor = System.Drawing.Color.Transparent
        Me.chkCasParticulier.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkCasParticulier.Location = New System.Drawing.Point(3, 3)
        Me.chkCasParticulier.Name = "chkCasParticulier"
        Me.chkCasParticulier.Size = New System.Drawing.Size(105, 18)
        Me.chkCasParticulier.TabIndex = 1
        Me.chkCasParticulier.Text = "Cas particulier"
        '
        'UltraCheckEditor6
        '
        Appearance71.ForeColor = System.Drawing.Color.Black
        Appearance71.ForeColorDisabled = System.Drawing.Color.Black
        Me.UltraCheckEditor6.Appearance = Appearance71
        Me.UltraCheckEditor6.BackColor = System.Drawing.Color.Transparent
        Me.UltraCheckEditor6.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraCheckEditor6.Location = New System.Drawing.Point(127, 3)
        Me.UltraCheckEditor6.Name = "UltraCheckEditor6"
        Me.UltraCheckEditor6.Size = New System.Drawing.Size(80, 18)
        Me.UltraCheckEditor6.TabIndex = 3
        Me.UltraCheckEditor6.Text = "Prélevé"
        Me.UltraCheckEditor6.Visible = False
        '
        'UltraCheckEditor5
        '
        Appearance72.ForeColor = System.Drawing.Color.Black
        Appearance72.ForeColorDisabled = System.Drawing.Color.Black
        Me.UltraCheckEditor5.Appearance = Appearance72
        Me.UltraCheckEditor5.BackColor = System.Drawing.Color.Transparent
        Me.UltraCheckEditor5.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraCheckEditor5.Location = New System.Drawing.Point(127, 20)
        Me.UltraCheckEditor5.Name = "UltraCheckEditor5"
        Me.UltraCheckEditor5.Size = New System.Drawing.Size(80, 18)
        Me.UltraCheckEditor5.TabIndex = 4
        Me.UltraCheckEditor5.Text = "Boursier"
        Me.UltraCheckEditor5.Visible = False
        '
        'txtGsm
        '
        Appearance73.BackColor = System.Drawing.SystemColors.Window
        Appearance73.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance73.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance73.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtGsm.Appearance = Appearance73
        Me.txtGsm.BackColor = System.Drawing.SystemColors.Window
        Me.txtGsm.Location = New System.Drawing.Point(75, 60)
        Me.txtGsm.MaxLength = 14
        Me.txtGsm.Name = "txtGsm"
        Me.txtGsm.Size = New System.Drawing.Size(164, 22)
        Me.txtGsm.TabIndex = 4
        UltraToolTipInfo14.ToolTipText = "Numéro de téléphone mobile"
        Me.ToolTip.SetUltraToolTip(Me.txtGsm, UltraToolTipInfo14)
        '
        'dtDateSortie
        '
        Appearance74.BackColor = System.Drawing.SystemColors.Window
        Appearance74.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance74.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance74.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.dtDateSortie.Appearance = Appearance74
        Me.dtDateSortie.DateTime = New Date(2007, 1, 4, 0, 0, 0, 0)
        Me.dtDateSortie.Location = New System.Drawing.Point(75, 0)
        Me.dtDateSortie.Name = "dtDateSortie"
        Me.dtDateSortie.Size = New System.Drawing.Size(164, 22)
        Me.dtDateSortie.TabIndex = 1
        UltraToolTipInfo15.ToolTipText = "Date à laquelle l'Hôte a quitter l'Etablissement."
        Me.ToolTip.SetUltraToolTip(Me.dtDateSortie, UltraToolTipInfo15)
        Me.dtDateSortie.Value = New Date(2007, 1, 4, 0, 0, 0, 0)
        '
        'lblTitreDateSortie
        '
        Appearance75.ForeColor = System.Drawing.Color.Black
        Appearance75.ForeColorDisabled = System.Drawing.Color.Black
        Appearance75.TextHAlignAsString = "Left"
        Appearance75.TextVAlignAsString = "Middle"
        Me.lblTitreDateSortie.Appearance = Appearance75
        Me.lblTitreDateSortie.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreDateSortie.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreDateSortie.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreDateSortie.Location = New System.Drawing.Point(9, 3)
        Me.lblTitreDateSortie.Name = "lblTitreDateSortie"
        Me.lblTitreDateSortie.Size = New System.Drawing.Size(65, 18)
        Me.lblTitreDateSortie.TabIndex = 0
        Me.lblTitreDateSortie.Text = "Date Sortie"
        '
        'lblTitreGsm
        '
        Appearance76.ForeColor = System.Drawing.Color.Black
        Appearance76.ForeColorDisabled = System.Drawing.Color.Black
        Appearance76.TextHAlignAsString = "Left"
        Appearance76.TextVAlignAsString = "Middle"
        Me.lblTitreGsm.Appearance = Appearance76
        Me.lblTitreGsm.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGsm.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreGsm.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreGsm.Location = New System.Drawing.Point(9, 65)
        Me.lblTitreGsm.Name = "lblTitreGsm"
        Me.lblTitreGsm.Size = New System.Drawing.Size(62, 18)
        Me.lblTitreGsm.TabIndex = 0
        Me.lblTitreGsm.Text = "Mobile"
        '
        'lblTitreMail1
        '
        Appearance77.ForeColor = System.Drawing.Color.Black
        Appearance77.ForeColorDisabled = System.Drawing.Color.Black
        Appearance77.TextHAlignAsString = "Left"
        Appearance77.TextVAlignAsString = "Middle"
        Me.lblTitreMail1.Appearance = Appearance77
        Me.lblTitreMail1.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreMail1.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreMail1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreMail1.Location = New System.Drawing.Point(9, 44)
        Me.lblTitreMail1.Name = "lblTitreMail1"
        Me.lblTitreMail1.Size = New System.Drawing.Size(58, 18)
        Me.lblTitreMail1.TabIndex = 0
        Me.lblTitreMail1.Text = "e-Mail"
        '
        'txtWeb
        '
        Appearance78.BackColor = System.Drawing.SystemColors.Window
        Appearance78.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance78.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance78.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtWeb.Appearance = Appearance78
        Me.txtWeb.BackColor = System.Drawing.SystemColors.Window
        Me.txtWeb.Location = New System.Drawing.Point(75, 20)
        Me.txtWeb.MaxLength = 50
        Me.txtWeb.Name = "txtWeb"
        Me.txtWeb.Size = New System.Drawing.Size(164, 22)
        Me.txtWeb.TabIndex = 2
        UltraToolTipInfo16.ToolTipText = "URL du site Internet personnel."
        Me.ToolTip.SetUltraToolTip(Me.txtWeb, UltraToolTipInfo16)
        '
        'lblTitreWeb
        '
        Appearance79.ForeColor = System.Drawing.Color.Black
        Appearance79.ForeColorDisabled = System.Drawing.Color.Black
        Appearance79.TextHAlignAsString = "Left"
        Appearance79.TextVAlignAsString = "Middle"
        Me.lblTitreWeb.Appearance = Appearance79
        Me.lblTitreWeb.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreWeb.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreWeb.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreWeb.Location = New System.Drawing.Point(9, 23)
        Me.lblTitreWeb.Name = "lblTitreWeb"
        Me.lblTitreWeb.Size = New System.Drawing.Size(58, 18)
        Me.lblTitreWeb.TabIndex = 0
        Me.lblTitreWeb.Text = "Site Web"
        '
        'txtMail1
        '
        Appearance80.BackColor = System.Drawing.SystemColors.Window
        Appearance80.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance80.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance80.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtMail1.Appearance = Appearance80
        Me.txtMail1.BackColor = System.Drawing.SystemColors.Window
        Me.txtMail1.Location = New System.Drawing.Point(75, 40)
        Me.txtMail1.MaxLength = 50
        Me.txtMail1.Name = "txtMail1"
        Me.txtMail1.Size = New System.Drawing.Size(164, 22)
        Me.txtMail1.TabIndex = 3
        UltraToolTipInfo17.ToolTipText = "Adresse Mail personnelle."
        Me.ToolTip.SetUltraToolTip(Me.txtMail1, UltraToolTipInfo17)
        '
        'xgrpMemento
        '
        Appearance81.BackColor = System.Drawing.Color.Transparent
        Me.xgrpMemento.Appearance = Appearance81
        Me.xgrpMemento.BackColorInternal = System.Drawing.Color.WhiteSmoke
        Me.xgrpMemento.Controls.Add(Me.pnlMemento)
        Me.xgrpMemento.ExpandedSize = New System.Drawing.Size(563, 110)
        Me.xgrpMemento.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.xgrpMemento.Location = New System.Drawing.Point(7, 357)
        Me.xgrpMemento.Name = "xgrpMemento"
        Me.xgrpMemento.Size = New System.Drawing.Size(563, 110)
        Me.xgrpMemento.TabIndex = 13
        Me.xgrpMemento.Text = "Mémo"
        '
        'pnlMemento
        '
        Me.pnlMemento.Controls.Add(Me.UltraPictureBox13)
        Me.pnlMemento.Controls.Add(Me.txtMemo1)
        Me.pnlMemento.Controls.Add(Me.txtImmatriculation)
        Me.pnlMemento.Controls.Add(Me.lblTitreImmatriculation)
        Me.pnlMemento.Controls.Add(Me.lblTitreMemo1)
        Me.pnlMemento.Controls.Add(Me.lblTitreMemo2)
        Me.pnlMemento.Controls.Add(Me.txtMemo2)
        Me.pnlMemento.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMemento.Location = New System.Drawing.Point(3, 19)
        Me.pnlMemento.Name = "pnlMemento"
        Me.pnlMemento.Size = New System.Drawing.Size(557, 88)
        Me.pnlMemento.TabIndex = 0
        '
        'UltraPictureBox13
        '
        Me.UltraPictureBox13.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox13.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox13.Image = CType(resources.GetObject("UltraPictureBox13.Image"), Object)
        Me.UltraPictureBox13.Location = New System.Drawing.Point(3, 6)
        Me.UltraPictureBox13.Name = "UltraPictureBox13"
        Me.UltraPictureBox13.Size = New System.Drawing.Size(42, 28)
        Me.UltraPictureBox13.TabIndex = 0
        '
        'txtMemo1
        '
        Appearance82.BackColor = System.Drawing.SystemColors.Window
        Appearance82.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance82.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance82.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtMemo1.Appearance = Appearance82
        Me.txtMemo1.BackColor = System.Drawing.SystemColors.Window
        Me.txtMemo1.Location = New System.Drawing.Point(105, 1)
        Me.txtMemo1.Multiline = True
        Me.txtMemo1.Name = "txtMemo1"
        Me.txtMemo1.Size = New System.Drawing.Size(422, 30)
        Me.txtMemo1.TabIndex = 1
        UltraToolTipInfo18.ToolTipText = "Ce champ est indexé. Il peut donc faire l'objet d'une recherche. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Dans la feuille de recherche :  ""Recherche avanc" & _
            "ée"""
        UltraToolTipInfo18.ToolTipTitle = "1er champ d'informations diverses."
        Me.ToolTip.SetUltraToolTip(Me.txtMemo1, UltraToolTipInfo18)
        '
        'txtImmatriculation
        '
        Appearance83.BackColor = System.Drawing.SystemColors.Window
        Appearance83.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance83.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance83.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtImmatriculation.Appearance = Appearance83
        Me.txtImmatriculation.BackColor = System.Drawing.SystemColors.Window
        Me.txtImmatriculation.Location = New System.Drawing.Point(105, 59)
        Me.txtImmatriculation.MaxLength = 25
        Me.txtImmatriculation.Name = "txtImmatriculation"
        Me.txtImmatriculation.Size = New System.Drawing.Size(422, 22)
        Me.txtImmatriculation.TabIndex = 3
        UltraToolTipInfo19.ToolTipText = "Numéro d'immatriculation d'un véhicule."
        Me.ToolTip.SetUltraToolTip(Me.txtImmatriculation, UltraToolTipInfo19)
        '
        'lblTitreImmatriculation
        '
        Appearance84.ForeColor = System.Drawing.Color.Black
        Appearance84.ForeColorDisabled = System.Drawing.Color.Black
        Appearance84.TextHAlignAsString = "Left"
        Appearance84.TextVAlignAsString = "Middle"
        Me.lblTitreImmatriculation.Appearance = Appearance84
        Me.lblTitreImmatriculation.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreImmatriculation.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreImmatriculation.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreImmatriculation.Location = New System.Drawing.Point(21, 59)
        Me.lblTitreImmatriculation.Name = "lblTitreImmatriculation"
        Me.lblTitreImmatriculation.Size = New System.Drawing.Size(84, 21)
        Me.lblTitreImmatriculation.TabIndex = 0
        Me.lblTitreImmatriculation.Text = "Immatriculation"
        '
        'lblTitreMemo1
        '
        Appearance85.ForeColor = System.Drawing.Color.Black
        Appearance85.ForeColorDisabled = System.Drawing.Color.Black
        Appearance85.TextHAlignAsString = "Left"
        Appearance85.TextVAlignAsString = "Middle"
        Me.lblTitreMemo1.Appearance = Appearance85
        Me.lblTitreMemo1.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreMemo1.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreMemo1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreMemo1.Location = New System.Drawing.Point(48, 12)
        Me.lblTitreMemo1.Name = "lblTitreMemo1"
        Me.lblTitreMemo1.Size = New System.Drawing.Size(51, 18)
        Me.lblTitreMemo1.TabIndex = 0
        Me.lblTitreMemo1.Text = "Mémo 1"
        '
        'lblTitreMemo2
        '
        Appearance86.ForeColor = System.Drawing.Color.Black
        Appearance86.ForeColorDisabled = System.Drawing.Color.Black
        Appearance86.TextHAlignAsString = "Left"
        Appearance86.TextVAlignAsString = "Middle"
        Me.lblTitreMemo2.Appearance = Appearance86
        Me.lblTitreMemo2.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreMemo2.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreMemo2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreMemo2.Location = New System.Drawing.Point(48, 40)
        Me.lblTitreMemo2.Name = "lblTitreMemo2"
        Me.lblTitreMemo2.Size = New System.Drawing.Size(51, 18)
        Me.lblTitreMemo2.TabIndex = 0
        Me.lblTitreMemo2.Text = "Mémo 2"
        '
        'txtMemo2
        '
        Appearance87.BackColor = System.Drawing.SystemColors.Window
        Appearance87.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance87.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance87.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtMemo2.Appearance = Appearance87
        Me.txtMemo2.BackColor = System.Drawing.SystemColors.Window
        Me.txtMemo2.Location = New System.Drawing.Point(105, 30)
        Me.txtMemo2.Multiline = True
        Me.txtMemo2.Name = "txtMemo2"
        Me.txtMemo2.Size = New System.Drawing.Size(422, 30)
        Me.txtMemo2.TabIndex = 2
        UltraToolTipInfo20.ToolTipText = "2ème champ d'informations diverses."
        Me.ToolTip.SetUltraToolTip(Me.txtMemo2, UltraToolTipInfo20)
        '
        'ToolTip
        '
        Me.ToolTip.AutoPopDelay = 10000
        Me.ToolTip.ContainingControl = Me
        Me.ToolTip.InitialDelay = 200
        '
        'TS_HoteIdentite
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Controls.Add(Me.xgrpCorrespondant)
        Me.Controls.Add(Me.xgrpIdentifiant)
        Me.Controls.Add(Me.xgrpResponsable)
        Me.Controls.Add(Me.xgrpInfoAnnexe)
        Me.Controls.Add(Me.xgrpMemento)
        Me.Controls.Add(Me.chkCartePass)
        Me.Controls.Add(Me.lblTitreIdentiteGeneral)
        Me.Controls.Add(Me.UltraPictureBox1)
        Me.Name = "TS_HoteIdentite"
        Me.Size = New System.Drawing.Size(573, 469)
        Me.tabPageTuteur1.ResumeLayout(False)
        Me.pnlTuteur1.ResumeLayout(False)
        Me.pnlTuteur1.PerformLayout()
        CType(Me.txtGsmTuteur, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtErelCom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTelBur, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEreCld, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtErePre, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEreNom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEreAdr1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEreAdr2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMail2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageTuteur2.ResumeLayout(False)
        Me.pnlTuteur2.ResumeLayout(False)
        Me.pnlTuteur2.PerformLayout()
        CType(Me.txtGsmTuteurBis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTelBurBis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEreCldBis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtErePreBis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEreNomBis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEreAdr1Bis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEreAdr2Bis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMail2Bis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtErelComBis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.xgrpCorrespondant, System.ComponentModel.ISupportInitialize).EndInit()
        Me.xgrpCorrespondant.ResumeLayout(False)
        Me.pnlCorrespondant.ResumeLayout(False)
        Me.pnlCorrespondant.PerformLayout()
        CType(Me.dtCorresDebut, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtCorresFin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.xgrpIdentifiant, System.ComponentModel.ISupportInitialize).EndInit()
        Me.xgrpIdentifiant.ResumeLayout(False)
        Me.pnlIdentifiant.ResumeLayout(False)
        Me.pnlIdentifiant.PerformLayout()
        CType(Me.txtEleNoet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtIne, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCarte2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPhoto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEreNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtIdentifiant, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnnexe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPwd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.xgrpResponsable, System.ComponentModel.ISupportInitialize).EndInit()
        Me.xgrpResponsable.ResumeLayout(False)
        Me.UltraExpandableGroupBoxPanel1.ResumeLayout(False)
        CType(Me.tabTuteur, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabTuteur.ResumeLayout(False)
        CType(Me.xgrpInfoAnnexe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.xgrpInfoAnnexe.ResumeLayout(False)
        Me.pnlInfoAnnexe.ResumeLayout(False)
        Me.pnlInfoAnnexe.PerformLayout()
        Me.pnlGeneralInfo.ResumeLayout(False)
        CType(Me.txtGsm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtDateSortie, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtWeb, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMail1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.xgrpMemento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.xgrpMemento.ResumeLayout(False)
        Me.pnlMemento.ResumeLayout(False)
        Me.pnlMemento.PerformLayout()
        CType(Me.txtMemo1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtImmatriculation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMemo2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
