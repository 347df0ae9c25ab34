' Sets up the main form's menu and toolbar tools in one method, InitMenu, drawing on three
' sources: which applications are activated (ListAppli), settings read from Variables.ConfigTS and
' ListParametre, and the user's rights, checked through Autorisation.AccesMenu. The first half
' only writes SharedProps.Visible or SharedProps.Enabled, tool by tool, using string keys. The
' second half walks every tool in MenuTS.Tools and applies one right to each tool whose key is
' listed. Order matters: activation and settings are applied first, rights are applied on top of
' them, and a final block hides a few tools whatever happened before. Tools are found only by key,
' so a key renamed in the toolbar designer must be renamed here as well.
Imports VELRELIA.TSAcces
Imports VELRELIA.TSRestoBase
Imports VELRELIA.TSArticleAVendre
Imports VELRELIA.TSCompta
Imports VELRELIA.TSBail
Imports VELRELIA.TSCantineGeree
Imports VELRELIA.Global
Imports VELRELIA.TSClef
Imports VELRELIA.TSCollectivite
Imports VELRELIA.TSEtiquette
Imports VELRELIA.TSAnnexe
Imports VELRELIA.TSJet
Imports VELRELIA.TSPhotocop
Imports VELRELIA.TSReserv
Imports VELRELIA.TSRetard
Imports VELRELIA.TSSondage
Imports VELRELIA.Port
Imports VELRELIA.Environnement
Imports VELRELIA.TSDataClass
Imports VELRELIA.Config

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Déclaration de variables"

#End Region

#Region "Méthodes affectées à un menu"

    ''' <summary>
    ''' Reads application, configuration and parameter state and writes only to tool properties and
    ''' one caption. The only object it creates is an OMTMoliere, used to read ConfigurationValide.
    ''' </summary>
    Public Sub InitMenu()

        ' Reused by every group below. Each group assigns it before reading it, so no value
        ' carries over from the previous group.
        Dim bAffiche As Boolean = False

        'Visibilité par defaut à False
        MenuTS.Tools("mnuEditIndividuel").SharedProps.Enabled = False

        'Affichage
        MenuTS.Tools("mnuAffichRefresh").SharedProps.Enabled = False
        ' These are disabled, not hidden, and nothing later in this method enables them again.
        ' mnuAffichAtteindre is also hidden in the final block.
        MenuTS.Tools("mnuAffichAtteindre").SharedProps.Enabled = False
        MenuTS.Tools("mnuAffichRechercher").SharedProps.Enabled = False

        '-----------------------
        'Visibilité forcée

        'Self
        bAffiche = ListAppli(TypeAppli.LorbeVo).IsActivate
        ' The Self tools follow the LorbeVo application flag. Because SharedProps is written,
        ' every instance of each tool changes at once, in menus and toolbars alike.
        MenuTS.Tools("mnuEditRepas").SharedProps.Visible = bAffiche
        MenuTS.Tools("mnuModuleSelf").SharedProps.Visible = bAffiche
        MenuTS.Tools("mnuConfigSelf").SharedProps.Visible = bAffiche
        MenuTS.Tools("mnuBtnSelf").SharedProps.Visible = bAffiche

        'Reservation
        bAffiche = ListAppli(TypeAppli.Reservation).IsActivate
        ' Besides its four module tools, reservation also governs the two special actions on
        ' reservations. Both disappear whenever the reservation application is not activated.
        MenuTS.Tools("mnuEditReserv").SharedProps.Visible = bAffiche
        MenuTS.Tools("mnuModuleReserv").SharedProps.Visible = bAffiche
        MenuTS.Tools("mnuConfigReserv").SharedProps.Visible = bAffiche
        MenuTS.Tools("mnuBtnReserv").SharedProps.Visible = bAffiche
        MenuTS.Tools("mnuSpecialDeplacerReserv").SharedProps.Visible = bAffiche
        MenuTS.Tools("mnuSpecialDebitReservNonConso").SharedProps.Visible = bAffiche

        'Photocop
        bAffiche = ListAppli(TypeAppli.Photocop).IsActivate
        MenuTS.Tools("mnuEditPhotocop").SharedProps.Visible = bAffiche
        MenuTS.Tools("mnuModulePhotocop").SharedProps.Visible = bAffiche
        MenuTS.Tools("mnuConfigPhotocop").SharedProps.Visible = bAffiche
        MenuTS.Tools("mnuBtnPhotocop").SharedProps.Visible = bAffiche

        'Retard
        bAffiche = ListAppli(TypeAppli.Retard).IsActivate
        ' Retard and Acces each add a history tool to their four module tools, and all five share
        ' the same activation flag.
        MenuTS.Tools("mnuEditRetard").SharedProps.Visible = bAffiche
        MenuTS.Tools("mnuModuleRetard").SharedProps.Visible = bAffiche
        MenuTS.Tools("mnuConfigRetard").SharedProps.Visible = bAffiche
        MenuTS.Tools("mnuBtnRetard").SharedProps.Visible = bAffiche
        MenuTS.Tools("mnuHistoRetard").SharedProps.Visible = bAffiche

        'Acces
        bAffiche = ListAppli(TypeAppli.Acces).IsActivate
        MenuTS.Tools("mnuEditAcces").SharedProps.Visible = bAffiche
        MenuTS.Tools("mnuModuleAcces").SharedProps.Visible = bAffiche
        MenuTS.Tools("mnuConfigAcces").SharedProps.Visible = bAffiche
        MenuTS.Tools("mnuBtnAcces").SharedProps.Visible = bAffiche
        MenuTS.Tools("mnuHistoAcces").SharedProps.Visible = bAffiche

        'Gestion Clef
        bAffiche = ListAppli(TypeAppli.GestionClef).IsActivate
        MenuTS.Tools("mnuEditGestClef").SharedProps.Visible = bAffiche
        MenuTS.Tools("mnuModuleGestClef").SharedProps.Visible = bAffiche
        MenuTS.Tools("mnuConfigGestClef").SharedProps.Visible = bAffiche
        MenuTS.Tools("mnuBtnGestClef").SharedProps.Visible = bAffiche

        'Bourse aide
        bAffiche = ListAppli(TypeAppli.BourseAide).IsActivate
        ' Bourse aide also governs the special aid-attribution action, which is shown only
        ' together with the module.
        MenuTS.Tools("mnuEditAide").SharedProps.Visible = bAffiche
        MenuTS.Tools("mnuModuleAide").SharedProps.Visible = bAffiche
        MenuTS.Tools("mnuConfigAide").SharedProps.Visible = bAffiche
        MenuTS.Tools("mnuBtnAide").SharedProps.Visible = bAffiche
        MenuTS.Tools("mnuSpecialAttribAide").SharedProps.Visible = bAffiche

        'Cafeteria
        bAffiche = ListAppli(TypeAppli.Cafeteria).IsActivate
        ' Cafeteria also governs its history tool and the help entry that displays the cafeteria.
        ' If the application is off, that help entry is hidden even though the rights loop never
        ' touches it.
        MenuTS.Tools("mnuEditCafet").SharedProps.Visible = bAffiche
        MenuTS.Tools("mnuModuleCafet").SharedProps.Visible = bAffiche
        MenuTS.Tools("mnuConfigCafet").SharedProps.Visible = bAffiche
        MenuTS.Tools("mnuBtnCafet").SharedProps.Visible = bAffiche
        MenuTS.Tools("mnuHistoCafet").SharedProps.Visible = bAffiche
        MenuTS.Tools("mnuHelpAfficherCafet").SharedProps.Visible = bAffiche

        'Bail
        bAffiche = ListAppli(TypeAppli.Bail).IsActivate
        ' Bail, Sondage and Article à vendre have no toolbar button key here, only their Edit,
        ' Module and Config tools.
        MenuTS.Tools("mnuEditBail").SharedProps.Visible = bAffiche
        MenuTS.Tools("mnuModuleBail").SharedProps.Visible = bAffiche
        MenuTS.Tools("mnuConfigBail").SharedProps.Visible = bAffiche

        'Sondage
        bAffiche = ListAppli(TypeAppli.Sondage).IsActivate
        MenuTS.Tools("mnuEditSondage").SharedProps.Visible = bAffiche
        MenuTS.Tools("mnuModuleSondage").SharedProps.Visible = bAffiche
        MenuTS.Tools("mnuConfigSondage").SharedProps.Visible = bAffiche

        'Article à vendre
        bAffiche = ListAppli(TypeAppli.ArticleAVendre).IsActivate
        MenuTS.Tools("mnuEditArticleAVendre").SharedProps.Visible = bAffiche
        MenuTS.Tools("mnuModuleArticleAVendre").SharedProps.Visible = bAffiche
        MenuTS.Tools("mnuConfigArticleAVendre").SharedProps.Visible = bAffiche

        'Config : Collectivites
        bAffiche = ListAppli(TypeAppli.TSConfig).IsActivate AndAlso Collectivite.IsSpecificiteUtilisee(CollectiviteSpecificite.ValraZo)
        ' Both conditions must hold: the TSConfig application must be activated, and the ValraZo
        ' specificity must be in use. AndAlso skips the specificity lookup when the application is
        ' off.
        MenuTS.Tools("mnuEditCollectiviteValraZo").SharedProps.Visible = bAffiche
        MenuTS.Tools("mnuConfigCollectiviteValraZo").SharedProps.Visible = bAffiche
        ' Unlike ValraZo, the Alsace configuration tool depends only on the specificity and not on
        ' TSConfig activation.
        bAffiche = Collectivite.IsSpecificiteUtilisee(CollectiviteSpecificite.ConseilGeneralAlsace)
        MenuTS.Tools("mnuConfigCollectiviteAlsace").SharedProps.Visible = bAffiche

        'Kiosk
        bAffiche = ListAppli(TypeAppli.Kiosque).IsActivate
        ' The kiosk flag drives five tools directly. Two more depend on it only in part and are
        ' handled on the next lines.
        MenuTS.Tools("mnuModuleKiosk").SharedProps.Visible = bAffiche
        MenuTS.Tools("mnuComptaValiderChqKiosk").SharedProps.Visible = bAffiche
        ' Shown when either the kiosk is active or internet payment is active. For example, with
        ' no kiosk but internet payment on, the tool is still visible.
        MenuTS.Tools("mnuSpecialGenererPasse").SharedProps.Visible = (bAffiche OrElse Data.IsPaiementInternetActif)
        MenuTS.Tools("mnuSpecialTransfertMenuKiosk").SharedProps.Visible = bAffiche
        MenuTS.Tools("mnuConfigKiosk").SharedProps.Visible = bAffiche
        MenuTS.Tools("mnuHelpAfficherKiosk").SharedProps.Visible = bAffiche
        ' Shown for the kiosk, or whenever the configured iImprimanteType is anything other than
        ' 0. With no kiosk and a value of 0, the card-replacement tool is hidden.
        MenuTS.Tools("mnuFichierCarteRemplace").SharedProps.Visible = (bAffiche OrElse Variables.ConfigTS.Value("iImprimanteType") <> 0)

        'ELRETRA
        bAffiche = ListAppli(TypeAppli.ELRETRA).IsActivate
        MenuTS.Tools("mnuBtnELRETRA").SharedProps.Visible = bAffiche
        ' ELRETRA and its demo button are mutually exclusive: exactly one of the two is shown.
        MenuTS.Tools("mnuBtnELRETRADemo").SharedProps.Visible = Not bAffiche

        'Self portable
        bAffiche = Variables.ConfigTS.Value("bSelfLecteurPortable")
        ' Portable-reader support comes from a configuration switch, not from an application
        ' activation.
        MenuTS.Tools("mnuSpecialLecteurPortable").SharedProps.Visible = bAffiche

        'Self préparator
        bAffiche = Variables.ConfigTS.Value("bSelfPreparationReception")
        ' Preparation and reception of meals share one configuration switch and are always shown
        ' or hidden together.
        MenuTS.Tools("mnuSpecialPrepaRepas").SharedProps.Visible = bAffiche
        MenuTS.Tools("mnuSpecialRecepRepas").SharedProps.Visible = bAffiche

        'PDA
        bAffiche = ListAppli(TypeAppli.PDA).IsActivate
        ' The PDA flag also governs two help entries, one for each handheld model named in the
        ' keys.
        MenuTS.Tools("mnuSpecialPDA").SharedProps.Visible = bAffiche
        MenuTS.Tools("mnuHelpAfficherPDAHP").SharedProps.Visible = bAffiche
        MenuTS.Tools("mnuHelpAfficherPDAPidion").SharedProps.Visible = bAffiche

        'Charlemagne
        bAffiche = ListAppli(TypeAppli.Charlemagne).IsActivate
        ' The Charlemagne flag governs a special tool and an accounting invoice tool.
        MenuTS.Tools("mnuSpecialCharlemagne").SharedProps.Visible = bAffiche
        MenuTS.Tools("mnuComptaFactureCharlemagne").SharedProps.Visible = bAffiche

        'OMT
        bAffiche = ListAppli(TypeAppli.OMT).IsActivate
        ' mnuSpecialOmtLvs depends only on activation. The absence tool on the next lines also
        ' needs a valid OMT configuration.
        MenuTS.Tools("mnuSpecialOmtLvs").SharedProps.Visible = bAffiche
        Dim omt As New OMTMoliere
        ' And, not AndAlso, so both operands are evaluated and ConfigurationValide is read even
        ' when OMT is not activated.
        MenuTS.Tools("mnuSpecialAbsentMoliere").SharedProps.Visible = (bAffiche And omt.ConfigurationValide)

        'Parametre: Stagiaire
        bAffiche = ListParametre("UseStagiaire").Parametre_Valeur
        ' From here on, visibility comes from named entries in ListParametre rather than from
        ' ListAppli. Each value is assigned straight to bAffiche.
        MenuTS.Tools("mnuFichierStagiaire").SharedProps.Visible = bAffiche
        MenuTS.Tools("mnuBtnStagiaire").SharedProps.Visible = bAffiche
        MenuTS.Tools("mnuFichierStagiaireListe").SharedProps.Visible = bAffiche

        'Parametre: Carte Jetable
        bAffiche = ListParametre("UseCarteJetable").Parametre_Valeur
        ' The four disposable-card tools share one parameter. mnuFichierJET is shown here but is
        ' hidden again unconditionally at the end of the method.
        MenuTS.Tools("mnuFichierJET").SharedProps.Visible = bAffiche
        MenuTS.Tools("mnuConfigJET").SharedProps.Visible = bAffiche
        MenuTS.Tools("mnuBtnJET").SharedProps.Visible = bAffiche
        MenuTS.Tools("mnuEditJET").SharedProps.Visible = bAffiche

        'Parametre: Majoration
        bAffiche = ListParametre("UseMajoration").Parametre_Valeur
        ' Only the majoration Config and Fichier tools follow this parameter. mnuConfigMajoration
        ' is also subject to bailConf in the rights loop.
        MenuTS.Tools("mnuConfigMajoration").SharedProps.Visible = bAffiche
        MenuTS.Tools("mnuFichierMajoration").SharedProps.Visible = bAffiche

        'Parametre: Quota
        bAffiche = ListParametre("UseQuota").Parametre_Valeur
        ' Only the Fichier quota tool depends on this parameter, and its right is confopp, shared
        ' with oppositions.
        MenuTS.Tools("mnuFichierQuota").SharedProps.Visible = bAffiche

        'Cheque
        MenuTS.Tools("mnuSpecialCheque").SharedProps.Enabled = Variables.ConfigTS.Value("bChequeActive")

        'Parametre: Biometrie
        bAffiche = (ListParametre("UseBiometrie").Parametre_Valeur AndAlso (Variables.ConfigTS.Value("iBiometriePic") > 0))
        ' Biometrics needs both the parameter and an iBiometriePic setting above zero. AndAlso
        ' means the configuration value is read only when the parameter is on.
        MenuTS.Tools("mnuSpecialBiometrieEnroler").SharedProps.Visible = bAffiche
        MenuTS.Tools("mnuSpecialBiometrieSvgNouvellesMains").SharedProps.Visible = bAffiche

        'Parametre: Messagerie
        bAffiche = ListParametre("UseMessagerieInterne").Parametre_Valeur
        MenuTS.Tools("mnuOutilNote").SharedProps.Visible = bAffiche

        'refresh Data
        bAffiche = ListAppli(TypeAppli.Acces).IsActivate OrElse ListAppli(TypeAppli.Retard).IsActivate OrElse ListAppli(TypeAppli.Reservation).IsActivate OrElse ListAppli(TypeAppli.Photocop).IsActivate
        ' The central data refresh is offered if at least one of Acces, Retard, Reservation or
        ' Photocop is activated. It is hidden only when all four are off.
        MenuTS.Tools("mnuOutilRefreshDataCentrale").SharedProps.Visible = bAffiche

        'Module paiement internet encaiss
        bAffiche = Data.IsPaiementInternetActif
        ' The same internet-payment flag also keeps mnuSpecialGenererPasse visible without a
        ' kiosk.
        MenuTS.Tools("mnuComptaPaiementInternet").SharedProps.Visible = bAffiche

        'Cantine gérée - bouton
        bAffiche = ListParametre("UseCantineGeree").Parametre_Valeur
        ' The managed-canteen parameter covers its Config, button and Edit tools. Each of the
        ' three still goes through its own right below.
        MenuTS.Tools("mnuConfigCantineGeree").SharedProps.Visible = bAffiche
        MenuTS.Tools("mnuBtnCantineGeree").SharedProps.Visible = bAffiche
        MenuTS.Tools("mnuEditCantineGeree").SharedProps.Visible = bAffiche

        'TeamBox
        MenuTS.Tools("mnuHelpMajTeamBox").SharedProps.Visible = TeamBox.IsTeamBoxPresente

        '----------------------------------------------
        'Visibilité des menus selon les droits

        For Each btn As Infragistics.Win.UltraWinToolbars.ToolBase In MenuTS.Tools
            ' Every tool in the collection is visited, and a case is chosen by key. Keys not
            ' listed, and keys listed with only a comment, pass through unchanged and keep the
            ' state set above. AccesMenu receives the tool itself and False each time.
            Select Case btn.Key

                ' The managed-canteen button is checked against musrepas, the same right as
                ' mnuEditRepas, not the bailConf right used for its Config tool.
                Case "mnuBtnCantineGeree" : Autorisation.AccesMenu(Droit.musrepas, btn, False)

                ' These Fichier tools are checked here but hidden unconditionally after the loop,
                ' so the rights result does not change their final visibility.
                Case "mnuFichierEleve", "mnuBtnEleve" : Autorisation.AccesMenu(Droit.Eleve, btn, False)
                Case "mnuFichierEleveListe" : Autorisation.AccesMenu(Droit.Eleve, btn, False)
                Case "mnuFichierStagiaire", "mnuBtnStagiaire" : Autorisation.AccesMenu(Droit.Eleve, btn, False)
                Case "mnuFichierStagiaireListe" : Autorisation.AccesMenu(Droit.Eleve, btn, False)
                Case "mnuFichierCommensaux", "mnuBtnCommensaux" : Autorisation.AccesMenu(Droit.Commensaux, btn, False)
                Case "mnuFichierCommensauxListe" : Autorisation.AccesMenu(Droit.Commensaux, btn, False)
                Case "mnuFichierDivision", "mnuBtnDivision" : Autorisation.AccesMenu(Droit.Division, btn, False)
                ' Groups are governed by Exploitation, not by the Eleve right used for most
                ' Fichier entries.
                Case "mnuFichierGroupe" : Autorisation.AccesMenu(Droit.Exploitation, btn, False)
                Case "mnuFichierJET", "mnuBtnJET" : Autorisation.AccesMenu(Droit.Jet, btn, False)
                ' Each history tool uses its module's debit right rather than its usage right.
                Case "mnuHistoResto" : Autorisation.AccesMenu(Droit.musdebit, btn, False)
                Case "mnuHistoCafet" : Autorisation.AccesMenu(Droit.cafdebit, btn, False)
                Case "mnuHistoRetard" : Autorisation.AccesMenu(Droit.retdebit, btn, False)
                Case "mnuHistoAcces" : Autorisation.AccesMenu(Droit.Accdebit, btn, False)
                Case "mnuFichierDoublon" : Autorisation.AccesMenu(Droit.Eleve, btn, False)
                Case "mnuFichierFicheSupprime" : Autorisation.AccesMenu(Droit.Eleve, btn, False)
                Case "mnuFichierFicheCache" : Autorisation.AccesMenu(Droit.Eleve, btn, False)
                Case "mnuFichierFicheBloque" : Autorisation.AccesMenu(Droit.Eleve, btn, False)
                Case "mnuFichierPanier" : Autorisation.AccesMenu(Droit.Eleve, btn, False)
                Case "mnuFichierListeModif" : Autorisation.AccesMenu(Droit.Eleve, btn, False)
                Case "mnuFichierStat" : Autorisation.AccesMenu(Droit.Eleve, btn, False)
                ' Majoration in the Fichier menu uses confmaj. The matching Config entry uses
                ' bailConf.
                Case "mnuFichierMajoration" : Autorisation.AccesMenu(Droit.confmaj, btn, False)
                Case "mnuFichierMessage" : Autorisation.AccesMenu(Droit.Eleve, btn, False)
                Case "mnuFichierOpposition" : Autorisation.AccesMenu(Droit.confopp, btn, False)
                Case "mnuFichierCarteRemplace" : Autorisation.AccesMenu(Droit.confCarteRemplace, btn, False)
                ' Quota reuses confopp, the opposition right, so both tools share one right.
                Case "mnuFichierQuota" : Autorisation.AccesMenu(Droit.confopp, btn, False)

                Case "mnuFichierImport" : Autorisation.AccesMenu(Droit.OutilsImpexp, btn, False)
                Case "mnuFichierExport" : Autorisation.AccesMenu(Droit.OutilsImpExp2, btn, False)
                Case "mnuFichierSauvegarder" : Autorisation.AccesMenu(Droit.OutilsMaintenance, btn, False)
                ' Restart, lock and quit get no rights check at all and stay usable for every
                ' user.
                Case "mnuFichierRelancer" : 'Action quoiqu'il arrive
                Case "mnuFichierVerrouiller" : 'Action quoiqu'il arrive
                Case "mnuFichierQuitter" : 'Action quoiqu'il arrive

                Case "mnuEditHote" : Autorisation.AccesMenu(Droit.Eleve, btn, False)
                Case "mnuEditEcran" : 'Action quoiqu'il arrive
                Case "mnuEditIndividuel" : Autorisation.AccesMenu(Droit.Eleve, btn, False)
                Case "mnuEditAvis" : Autorisation.AccesMenu(Droit.gesbalance, btn, False)
                Case "mnuEditBE" : Autorisation.AccesMenu(Droit.gesbalance, btn, False)
                Case "mnuEditFQE" : Autorisation.AccesMenu(Droit.gesbalance, btn, False)
                Case "mnuEditBalance" : Autorisation.AccesMenu(Droit.gesbalance, btn, False)
                ' Besides the right, this case rewrites the caption to match the account-number
                ' standard currently configured.
                Case "mnuEditListeRIB"
                    Autorisation.AccesMenu(Droit.gesbalance, btn, False)
                    'Mise en forme litterale du bouton
                    If Variables.ConfigGeneral.Config_NormeSepa_IBANBIC Then
                        ' With the SEPA IBAN/BIC option on, "Liste des R.I.B." becomes "Liste des
                        ' I.B.A.N.". If the caption already reads I.B.A.N., Replace finds nothing
                        ' and leaves it as it is.
                        btn.SharedProps.Caption = btn.SharedProps.Caption.Replace("R.I.B.", "I.B.A.N.")
                    Else
                        ' The reverse swap, so switching the option back and calling InitMenu
                        ' again restores "R.I.B.".
                        btn.SharedProps.Caption = btn.SharedProps.Caption.Replace("I.B.A.N.", "R.I.B.")
                    End If
                Case "mnuEditJournal" : Autorisation.AccesMenu(Droit.gesbalance, btn, False)
                Case "mnuEditRepas" : Autorisation.AccesMenu(Droit.musrepas, btn, False)
                Case "mnuEditCafet" : Autorisation.AccesMenu(Droit.cafrepas, btn, False)
                Case "mnuEditReserv" : Autorisation.AccesMenu(Droit.resrepas, btn, False)
                Case "mnuEditAide" : Autorisation.AccesMenu(Droit.baiconsrepas, btn, False)
                Case "mnuEditRetard" : Autorisation.AccesMenu(Droit.retrepas, btn, False)
                Case "mnuEditAcces" : Autorisation.AccesMenu(Droit.accrepas, btn, False)
                Case "mnuEditGestClef" : Autorisation.AccesMenu(Droit.clerepas, btn, False)
                Case "mnuEditPhotocop" : Autorisation.AccesMenu(Droit.photrepas, btn, False)
                ' The Bail edition reuses gesbalance, like most accounting editions, rather than a
                ' Bail-specific right.
                Case "mnuEditBail" : Autorisation.AccesMenu(Droit.gesbalance, btn, False)
                Case "mnuEditSondage" : Autorisation.AccesMenu(Droit.sondrepas, btn, False)
                Case "mnuEditArticleAVendre" : Autorisation.AccesMenu(Droit.articleAVendreRepas, btn, False)
                Case "mnuEditConsommation" : Autorisation.AccesMenu(Droit.gesbalance, btn, False)
                Case "mnuEditJet" : Autorisation.AccesMenu(Droit.confJet, btn, False)
                ' The managed-canteen edition is also checked against gesbalance.
                Case "mnuEditCantineGeree" : Autorisation.AccesMenu(Droit.gesbalance, btn, False)
                Case "mnuEditCollectiviteValraZo" : Autorisation.AccesMenu(Droit.confValraZo, btn, False)
                Case "mnuEditEtiquette" : Autorisation.AccesMenu(Droit.confcar, btn, False)
                Case "mnuEditPhoto" : Autorisation.AccesMenu(Droit.confcar, btn, False)

                ' Reprinting is listed with no action, so its state here comes only from the first
                ' half of the method.
                Case "mnuEditReImprimer" 'Droit par tableau

                ' Display and shortcut tools get no rights check in this loop. mnuAffichRefresh
                ' stays disabled from the start of the method.
                Case "mnuAffichRefresh" 'Droit par tableau
                Case "mnuAffichAtteindreFirst" 'Droit par tableau
                Case "mnuAffichAtteindrePrevious" 'Droit par tableau
                Case "mnuAffichAtteindreNext" 'Droit par tableau
                Case "mnuAffichAtteindreLast" 'Droit par tableau
                Case "mnuAffichRechercher" 'Droit par tableau
                Case "mnuAffichRaccourcis" 'Droit par tableau

                Case "mnuBtnRaccourcis" 'Droit par tableau

                ' Simple cash entry, its toolbar button and internet payment share
                ' gesEncaissement.
                Case "mnuComptaEncaissSimple", "mnuBtnEncaiss", "mnuComptaPaiementInternet" : Autorisation.AccesMenu(Droit.gesEncaissement, btn, False)
                Case "mnuComptaEncaissGroupe" : Autorisation.AccesMenu(Droit.gesEncaissement, btn, False)
                Case "mnuComptaValiderChqKiosk"
                    ' The right is applied only if the tool is already enabled. InitMenu never
                    ' sets this tool's Enabled itself, so the outcome depends on its state before
                    ' the call.
                    If btn.SharedProps.Enabled Then
                        Autorisation.AccesMenu(Droit.gesEncaissement, btn, False)
                    End If
                Case "mnuComptaTransfert" : Autorisation.AccesMenu(Droit.gesMouvement, btn, False)
                Case "mnuComptaFacture" : Autorisation.AccesMenu(Droit.gesFacture, btn, False)
                Case "mnuComptaRembours" : Autorisation.AccesMenu(Droit.gesAvoir, btn, False)
                Case "mnuComptaPrelevement" : Autorisation.AccesMenu(Droit.gesPrelevement, btn, False)
                Case "mnuComptaCorrectif" : Autorisation.AccesMenu(Droit.gesEncaissement, btn, False)
                Case "mnuComptaSituation" : Autorisation.AccesMenu(Droit.gesEncaissement, btn, False)
                Case "mnuComptaCloture" : Autorisation.AccesMenu(Droit.gesEncaissement, btn, False)

                Case "mnuOutilExterne" : Autorisation.AccesMenu(Droit.Exploitation, btn, False)
                Case "mnuOutilCalc" 'Action quoiqu'il arrive
                Case "mnuOutilNotepad" 'Action quoiqu'il arrive
                Case "mnuOutilCalandar" 'Action quoiqu'il arrive
                Case "mnuOutilPlannifTache" : Autorisation.AccesMenu(Droit.OutilsMaintenance, btn, False)
                Case "mnuOutilNote" 'Action quoiqu'il arrive
                Case "mnuOutilSendMessage" : Autorisation.AccesMenu(Droit.OutilsMaintenance, btn, False)
                Case "mnuOutilRefreshDataCentrale" : Autorisation.AccesMenu(Droit.OutilsMaintenance, btn, False)
                Case "mnuOutilOption" : Autorisation.AccesMenu(Droit.Exploitation, btn, False)
                Case "mnuOutilMaintenance" : Autorisation.AccesMenu(Droit.OutilsMaintenance, btn, False)
                Case "mnuOutilRecap" 'Action quoiqu'il arrive

                ' Transfer and move of meals, manual multiple debits, and several special actions
                ' below all reuse musdebit.
                Case "mnuSpecialTransfertRepas", "mnuSpecialDeplacerRepas" : Autorisation.AccesMenu(Droit.musdebit, btn, False)
                Case "mnuSpecialDebitManuelMultiple" : Autorisation.AccesMenu(Droit.musdebit, btn, False)
                ' Moving reservations uses resdebit, but debiting unconsumed reservations on the
                ' next line uses musdebit.
                Case "mnuSpecialDeplacerReserv" : Autorisation.AccesMenu(Droit.resdebit, btn, False)
                Case "mnuSpecialDebitReservNonConso" : Autorisation.AccesMenu(Droit.musdebit, btn, False)
                Case "mnuSpecialPrepaRepas" 'Action quoiqu'il arrive
                ' mnuSpecialRecepRepasPointage is checked here but is not among the tools whose
                ' visibility was set above.
                Case "mnuSpecialRecepRepas", "mnuSpecialRecepRepasPointage" : Autorisation.AccesMenu(Droit.musdebit, btn, False)
                Case "mnuSpecialGenererPasse" : Autorisation.AccesMenu(Droit.Exploitation, btn, False)
                Case "mnuSpecialTransfertMenuKiosk" : Autorisation.AccesMenu(Droit.Exploitation, btn, False)
                Case "mnuSpecialLecteurPortable" : Autorisation.AccesMenu(Droit.musdebit, btn, False)
                ' No action here, so the cheque tool keeps the Enabled value set from
                ' bChequeActive.
                Case "mnuSpecialCheque" 'Action quoiqu'il arrive
                Case "mnuSpecialPDA" : Autorisation.AccesMenu(Droit.musdebit, btn, False)
                Case "mnuSpecialAttribCarte" : Autorisation.AccesMenu(Droit.confcar, btn, False)
                Case "mnuSpecialRazCarte" : Autorisation.AccesMenu(Droit.confcar, btn, False)
                Case "mnuSpecialBiometrieEnroler" : Autorisation.AccesMenu(Droit.confcar, btn, False)
                Case "mnuSpecialBiometrieSvgNouvellesMains" : Autorisation.AccesMenu(Droit.confcar, btn, False)
                Case "mnuSpecialAttribPhoto" : Autorisation.AccesMenu(Droit.confcar, btn, False)
                Case "mnuSpecialRazPhoto" : Autorisation.AccesMenu(Droit.confcar, btn, False)
                Case "mnuSpecialTransfertDivision" : Autorisation.AccesMenu(Droit.confcar, btn, False)

                ' The start-of-year procedure is not checked, while the individual import and
                ' update steps that follow need OutilsImpexp.
                Case "mnuRentreeScolaireProcedure" 'Action quoiqu'il arrive
                Case "mnuSpecialImportSiecle" : Autorisation.AccesMenu(Droit.OutilsImpexp, btn, False)
                Case "mnuSpecialMAJ" : Autorisation.AccesMenu(Droit.OutilsImpexp, btn, False)
                Case "mnuSpecialChangementEtablissement" : Autorisation.AccesMenu(Droit.OutilsImpexp, btn, False)
                Case "mnuSpecialSuppressionHote" : Autorisation.AccesMenu(Droit.Exploitation, btn, False)

                ' Each module shares one right with its toolbar button. That right is distinct
                ' from the module's Config right below.
                Case "mnuModuleSelf", "mnuBtnSelf" : Autorisation.AccesMenu(Droit.musulip, btn, False)
                Case "mnuModuleAcces", "mnuBtnAcces" : Autorisation.AccesMenu(Droit.acculi, btn, False)
                Case "mnuModuleRetard", "mnuBtnRetard" : Autorisation.AccesMenu(Droit.retuli, btn, False)
                Case "mnuModuleReserv", "mnuBtnReserv" : Autorisation.AccesMenu(Droit.resulips, btn, False)
                Case "mnuModuleAide", "mnuBtnAide" : Autorisation.AccesMenu(Droit.baiconsuli, btn, False)
                Case "mnuModuleCafet", "mnuBtnCafet" : Autorisation.AccesMenu(Droit.cafuli, btn, False)
                Case "mnuModuleGestClef", "mnuBtnGestClef" : Autorisation.AccesMenu(Droit.cleuli, btn, False)
                Case "mnuModulePhotocop", "mnuBtnPhotocop" : Autorisation.AccesMenu(Droit.Photocop, btn, False)
                Case "mnuModuleBail" : Autorisation.AccesMenu(Droit.bailuli, btn, False)
                Case "mnuModuleSondage" : Autorisation.AccesMenu(Droit.sonduli, btn, False)
                Case "mnuModuleArticleAVendre" : Autorisation.AccesMenu(Droit.articleAVendre, btn, False)

                ' Only the real ELRETRA button is rights-checked. The demo button is not listed,
                ' so its visibility is simply the opposite of activation.
                Case "mnuBtnELRETRA" : Autorisation.AccesMenu(Droit.conslec, btn, False)

                Case "mnuConfigQualite" : Autorisation.AccesMenu(Droit.Exploitation, btn, False)
                ' The tool is checked first against ConfHoraire. Only when that call returns False
                ' is confListeTarif tried, so either right can grant access.
                Case "mnuConfigPlageHoraire" : If Not Autorisation.AccesMenu(Droit.ConfHoraire, btn, False) Then Autorisation.AccesMenu(Droit.confListeTarif, btn, False)
                Case "mnuConfigOppositionRaison" : Autorisation.AccesMenu(Droit.confopp, btn, False)
                Case "mnuConfigSelf" : Autorisation.AccesMenu(Droit.confmaj, btn, False)
                Case "mnuConfigReserv" : Autorisation.AccesMenu(Droit.consrepas, btn, False)
                Case "mnuConfigCafet" : Autorisation.AccesMenu(Droit.cafparam, btn, False)
                Case "mnuConfigAide" : Autorisation.AccesMenu(Droit.baiconscon, btn, False)
                Case "mnuConfigRetard" : Autorisation.AccesMenu(Droit.retconstitutions, btn, False)
                Case "mnuConfigAcces" : Autorisation.AccesMenu(Droit.acccriteres, btn, False)
                Case "mnuConfigGestClef" : Autorisation.AccesMenu(Droit.clecriteres, btn, False)
                Case "mnuConfigPhotocop" : Autorisation.AccesMenu(Droit.ConfPhoto, btn, False)
                Case "mnuConfigBail" : Autorisation.AccesMenu(Droit.bailConf, btn, False)
                ' The kiosk configuration is checked against sondconf, the same right as the
                ' survey configuration on the next line.
                Case "mnuConfigKiosk" : Autorisation.AccesMenu(Droit.sondconf, btn, False)
                Case "mnuConfigSondage" : Autorisation.AccesMenu(Droit.sondconf, btn, False)
                Case "mnuConfigArticleAVendre" : Autorisation.AccesMenu(Droit.articleAVendreConf, btn, False)
                Case "mnuConfigCollectiviteValraZo" : Autorisation.AccesMenu(Droit.collectiviteValraZoConf, btn, False)
                ' Tariffs, majoration, bank, accounts, managed canteen and Bail configuration all
                ' depend on bailConf.
                Case "mnuConfigTarif" : Autorisation.AccesMenu(Droit.bailConf, btn, False)
                Case "mnuConfigMajoration", "mnuConfigBanque" : Autorisation.AccesMenu(Droit.bailConf, btn, False)
                Case "mnuConfigCompte" : Autorisation.AccesMenu(Droit.bailConf, btn, False)
                Case "mnuConfigEspaceNum" : Autorisation.AccesMenu(Droit.Exploitation, btn, False)
                Case "mnuConfigEtab" : Autorisation.AccesMenu(Droit.Exploitation, btn, False)
                Case "mnuConfigJET" : Autorisation.AccesMenu(Droit.confmaj, btn, False)
                Case "mnuConfigCantineGeree" : Autorisation.AccesMenu(Droit.bailConf, btn, False)
                Case "mnuConfigVacances" : Autorisation.AccesMenu(Droit.Exploitation, btn, False)
                Case "mnuConfigGlobal" : Autorisation.AccesMenu(Droit.Exploitation, btn, False)
                ' Only the administration configuration uses the Administration right.
                Case "mnuConfigAdmin" : Autorisation.AccesMenu(Droit.Administration, btn, False)

                ' No help tool gets a rights check. Those hidden above are hidden only because
                ' their application flag is off.
                Case "mnuHelpPriseEnMainRapide" 'Action quoiqu'il arrive
                Case "mnuHelpAfficherLorbeVo" 'Action quoiqu'il arrive
                Case "mnuHelpAfficherCafet" 'Action quoiqu'il arrive
                Case "mnuHelpSynchroHeure" 'Action quoiqu'il arrive
                Case "mnuHelpRaccourcis" 'Action quoiqu'il arrive
                Case "mnuHelpVerifConfig" 'Action quoiqu'il arrive
                Case "mnuHelpAssistant" 'Action quoiqu'il arrive
                Case "mnuHelpFAQ" 'Action quoiqu'il arrive
                Case "mnuHelpAssistance" 'Action quoiqu'il arrive
                Case "mnuHelpTeleMaintenance" 'Action quoiqu'il arrive
                Case "mnuHelpAccesEspaceClient" 'Action quoiqu'il arrive
                Case "mnuHelpTSAssistance" 'Action quoiqu'il arrive
                Case "mnuHelpEvenementSoft" 'Action quoiqu'il arrive
                Case "mnuHelpEvenementSynchro" 'Action quoiqu'il arrive
                Case "mnuHelpWebTS" 'Action quoiqu'il arrive
                Case "mnuHelpActualite" 'Action quoiqu'il arrive
                Case "mnuHelpIPWan" 'Action quoiqu'il arrive
                Case "mnuHelpWebShare" 'Action quoiqu'il arrive
                Case "mnuHelpFTP" 'Action quoiqu'il arrive
                Case "mnuHelpSendMail" 'Action quoiqu'il arrive
                Case "mnuHelpHistoVersion" 'Action quoiqu'il arrive
                Case "mnuHelpMajNET" 'Action quoiqu'il arrive
                ' Visible only when TeamBox.IsTeamBoxPresente is true, a value set in the first
                ' half of the method and never checked against rights.
                Case "mnuHelpMajTeamBox" 'Action quoiqu'il arrive
                Case "mnuHelpCreatePatch" 'Action quoiqu'il arrive
                Case "mnuHelpAbout" 'Action quoiqu'il arrive

            End Select
        Next

        ' These run after the loop, so whatever AccesMenu did, these Fichier tools end up hidden.
        ' This overrides the Stagiaire and JET parameters applied earlier.
        MenuTS.Tools("mnuFichierEleve").SharedProps.Visible = False
        MenuTS.Tools("mnuFichierCommensaux").SharedProps.Visible = False
        MenuTS.Tools("mnuFichierStagiaire").SharedProps.Visible = False
        MenuTS.Tools("mnuFichierDivision").SharedProps.Visible = False
        MenuTS.Tools("mnuFichierJET").SharedProps.Visible = False
        ' Atteindre was disabled at the start and is now hidden as well. Shortcuts end hidden even
        ' though the loop left them unchanged.
        MenuTS.Tools("mnuAffichAtteindre").SharedProps.Visible = False
        MenuTS.Tools("mnuAffichRaccourcis").SharedProps.Visible = False

    End Sub

#End Region

End Class
