' Sets up the ELRETRA menu bar of the main window and reports whether the application is busy.
' InitMenu works on tools of MenuELRETRA by key. It first sets enabled and visible flags from
' configuration and parameters. It then passes many tools, each paired with a right from Droit, to
' Autorisation.AccesMenu, and finally hides mnuFichierEleves. IsAppliOccuppee reads FormActive and
' the application's open forms, and returns True when the active form is in entry mode or when a
' report, editor, wizard, stop, popup or message form is open.
Imports Infragistics.Win.UltraWinToolbars
Imports VELRELIA.Global

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Declaration des variables"
#End Region

#Region "Menus"
    ''' <summary>
    ''' Sets the menu state in three steps: navigation entries disabled, visibility taken from the
    ''' settings, then access checked entry by entry. The settings step runs before the loop, so the
    ''' rights check comes second on the same entries (mnuElretraSubventionVar, mnuEditSubventionVar,
    ''' mnuFichierCarteRemplace).
    ''' </summary>
    Public Sub InitMenu()

        ' Scratch flag reused for two unrelated settings below; each use assigns it before
        ' reading, so its False starting value never reaches a menu.
        Dim bVisible As Boolean = False

        ' The refresh, go-to and search entries are disabled on every call, and no line in this
        ' method turns them back on.
        MenuELRETRA.Tools("mnuAffichRefresh").SharedProps.Enabled = False
        MenuELRETRA.Tools("mnuAffichAtteindre").SharedProps.Enabled = False
        MenuELRETRA.Tools("mnuAffichRechercher").SharedProps.Enabled = False

        MenuELRETRA.Tools("mnuElretraSubventionVar").SharedProps.Visible = VELRELIA.Global.ELRETRA.Config_bUseSubventionVar
        MenuELRETRA.Tools("mnuEditSubventionVar").SharedProps.Visible = VELRELIA.Global.ELRETRA.Config_bUseSubventionVar

        ' Whether card replacement is shown depends on the activation state of the card printing
        ' application, looked up in Variables.ListAppli by Application_TypeID.
        bVisible = Variables.ListAppli(Application_TypeID.ImpressionCarte).IsActivate()
        MenuELRETRA.Tools("mnuFichierCarteRemplace").SharedProps.Visible = bVisible

        ' The internal messaging parameter goes through CBool. If it holds text, a Boolean word
        ' such as "True" or a numeric string such as "0" converts, while other text makes CBool
        ' raise InvalidCastException and ends InitMenu before the loop.
        bVisible = CBool(Variables.ListParametre("UseMessagerieInterne").Parametre_Valeur)
        MenuELRETRA.Tools("mnuOutilNote").SharedProps.Visible = bVisible

        ' Each tool is visited once and dispatched by its Key. Keys with an empty Case, such as
        ' the top-level menus and most display and help entries, keep the state set before the
        ' loop, as do keys not listed at all. Several keys share one right: mnuFichierDoublon,
        ' mnuFichierFicheSupprime and mnuFichierCache all use Droit.mnuOutilMaintenance.
        For Each MenuTool As Infragistics.Win.UltraWinToolbars.ToolBase In MenuELRETRA.Tools
            Select Case MenuTool.Key

                Case "mnuFichier"

                    ' Cache tous les items qui ne doivent pas être accessible pour les droits actuels
                Case "mnuFichierEleves", "mnuBtnEleve"
                    ' The list entry and its toolbar button share Droit.mnuFichierEleves. Whatever
                    ' visibility this call gives mnuFichierEleves is overwritten by the assignment
                    ' after the loop, which hides it; mnuBtnEleve is not reset there.
                    Autorisation.AccesMenu(Droit.mnuFichierEleves, MenuTool, False)
                Case "mnuFichierDivision"
                    Autorisation.AccesMenu(Droit.mnuFichierDivision, MenuTool, False)
                Case "mnuFichierGroupe"
                    ' Group management is checked against Droit.mnuOutilExterne, the same right as
                    ' mnuOutilExterne, mnuConfigEtab and mnuConfigVacances, so changing that right
                    ' affects all four entries.
                    Autorisation.AccesMenu(Droit.mnuOutilExterne, MenuTool, False)
                Case "mnuFichierCreanceBloque"
                    ' Blocked claims share Droit.mnuElretraReinitEleve with
                    ' mnuElretraReinitHoteCreance and mnuElretraRecalculCreance.
                    Autorisation.AccesMenu(Droit.mnuElretraReinitEleve, MenuTool, False)
                Case "mnuFichierDoublon"
                    Autorisation.AccesMenu(Droit.mnuOutilMaintenance, MenuTool, False)
                Case "mnuFichierFicheSupprime"
                    Autorisation.AccesMenu(Droit.mnuOutilMaintenance, MenuTool, False)
                Case "mnuFichierCache"
                    Autorisation.AccesMenu(Droit.mnuOutilMaintenance, MenuTool, False)
                Case "mnuFichierListeModif"
                Case "mnuFichierPanier"
                Case "mnuFichierOpposition"
                    Autorisation.AccesMenu(Droit.mnuFichierOpposition, MenuTool, False)
                Case "mnuFichierCarteRemplace"
                    Autorisation.AccesMenu(Droit.mnuFichierCarteRemplace, MenuTool, False)
                Case "mnuFichierImport"
                    Autorisation.AccesMenu(Droit.mnuFichierImport, MenuTool, False)
                Case "mnuFichierExport"
                Case "mnuFichierSauvegarder"
                Case "mnuFichierRelancer"
                Case "mnuFichierVerrouiller"
                Case "mnuFichierQuitter"

                Case "mnuAffich"
                Case "mnuAffichRefresh"
                Case "mnuAffichAtteindre"
                Case "mnuAffichAtteindreFirst"
                Case "mnuAffichAtteindrePrevious"
                Case "mnuAffichAtteindreNext"
                Case "mnuAffichAtteindreLast"
                Case "mnuAffichRechercher"
                Case "mnuAffichRaccourcis"
                Case "mnuBtnRaccourcis"
                Case "mnuBtnEdition"
                    ' The edition toolbar button uses Droit.mnuEditCreance, the same right as the
                    ' claim printouts from mnuEditConstat to mnuEditSubventionVar and as
                    ' mnuElretraConstat.
                    Autorisation.AccesMenu(Droit.mnuEditCreance, MenuTool, False)

                Case "mnuEdit"
                Case "mnuEditHote"
                Case "mnuEditEcran"
                Case "mnuEditIndividuel"
                Case "mnuEditBE"
                    ' The printouts mnuEditBE, mnuEditFQE, mnuEditBalance, mnuEditListeRIB and
                    ' mnuEditJournal are all governed by Droit.mnuEditRepertoire.
                    Autorisation.AccesMenu(Droit.mnuEditRepertoire, MenuTool, False)
                Case "mnuEditFQE"
                    Autorisation.AccesMenu(Droit.mnuEditRepertoire, MenuTool, False)
                Case "mnuEditBalance"
                    Autorisation.AccesMenu(Droit.mnuEditRepertoire, MenuTool, False)
                Case "mnuEditListeRIB"
                    Autorisation.AccesMenu(Droit.mnuEditRepertoire, MenuTool, False)
                    ' The bank details label follows the SEPA setting. Replace works in both
                    ' directions and does nothing when the text is absent, so repeated calls keep
                    ' a single correct label. With the flag on, a caption like "Liste des R.I.B."
                    ' becomes "Liste des I.B.A.N.", and turning the flag off later restores
                    ' "R.I.B.".
                    If Variables.ConfigGeneral.Config_NormeSepa_IBANBIC Then
                        MenuTool.SharedProps.Caption = MenuTool.SharedProps.Caption.Replace("R.I.B.", "I.B.A.N.")
                    Else
                        MenuTool.SharedProps.Caption = MenuTool.SharedProps.Caption.Replace("I.B.A.N.", "R.I.B.")
                    End If

                Case "mnuEditJournal"
                    Autorisation.AccesMenu(Droit.mnuEditRepertoire, MenuTool, False)
                Case "mnuEditConstat"
                    Autorisation.AccesMenu(Droit.mnuEditCreance, MenuTool, False)
                Case "mnuEditAvis"
                    Autorisation.AccesMenu(Droit.mnuEditCreance, MenuTool, False)
                Case "mnuEditBourse"
                    Autorisation.AccesMenu(Droit.mnuEditCreance, MenuTool, False)
                Case "mnuEditGestFin"
                    Autorisation.AccesMenu(Droit.mnuEditCreance, MenuTool, False)
                Case "mnuEditContentieux"
                    Autorisation.AccesMenu(Droit.mnuEditCreance, MenuTool, False)
                Case "mnuEditSubventionVar"
                    Autorisation.AccesMenu(Droit.mnuEditCreance, MenuTool, False)
                Case "mnuEditEtiquette"

                    ' Cache tous les items qui ne doivent pas être accessible pour les droits actuels

                Case "mnuEditReImprimer"
                Case "mnuELRETRA"
                Case "mnuElretraRMO"
                    ' The RMO entry, the calculation entry and mnuElretraSubventionVar all depend
                    ' on Droit.mnuElretraCalc.
                    Autorisation.AccesMenu(Droit.mnuElretraCalc, MenuTool, False)
                Case "mnuElretraAffectAvance"
                    Autorisation.AccesMenu(Droit.mnuElretraAffectAvance, MenuTool, False)
                Case "mnuElretraCalcul"
                    Autorisation.AccesMenu(Droit.mnuElretraCalc, MenuTool, False)
                Case "mnuElretraSubventionVar"
                    Autorisation.AccesMenu(Droit.mnuElretraCalc, MenuTool, False)
                Case "mnuElretraSupprCreance"
                    Autorisation.AccesMenu(Droit.mnuElretraSupprCreance, MenuTool, False)
                Case "mnuElretraReinitHoteCreance"
                    Autorisation.AccesMenu(Droit.mnuElretraReinitEleve, MenuTool, False)
                Case "mnuElretraRecalculCreance"
                    Autorisation.AccesMenu(Droit.mnuElretraReinitEleve, MenuTool, False)
                Case "mnuElretraSupprCreanceTrim"
                    Autorisation.AccesMenu(Droit.mnuElretraSupprCreance, MenuTool, False)
                Case "mnuElretraSupprConstatTrim"
                    Autorisation.AccesMenu(Droit.mnuElretraSupprCreance, MenuTool, False)

                Case "mnuElretraVerifCalcul"
                    ' The calculation check is tied to Droit.mnuElretraSupprCreance, like the
                    ' three deletion entries above it.
                    Autorisation.AccesMenu(Droit.mnuElretraSupprCreance, MenuTool, False)
                Case "mnuElretraConstat"
                    Autorisation.AccesMenu(Droit.mnuEditCreance, MenuTool, False)
                    '-----------------------------------------------------------COMPTABILITE

                Case "mnuCompta"
                ' The simple cash-in entry and its toolbar button share Droit.mnuComptaEncaiss,
                ' which also covers kiosk cheque validation.
                Case "mnuComptaEncaissSimple", "mnuBtnEncaiss"
                    Autorisation.AccesMenu(Droit.mnuComptaEncaiss, MenuTool, False)
                Case "mnuComptaValiderChqKiosk"
                    Autorisation.AccesMenu(Droit.mnuComptaEncaiss, MenuTool, False)
                Case "mnuComptaTransfert"
                    Autorisation.AccesMenu(Droit.mnuComptaTransfert, MenuTool, False)
                Case "mnuComptaRembours"
                    Autorisation.AccesMenu(Droit.mnuComptaRembours, MenuTool, False)
                Case "mnuComptaPrelevement"
                    Autorisation.AccesMenu(Droit.mnuComptaPrelevement, MenuTool, False)
                Case "mnuComptaPaiementSepare"
                    Autorisation.AccesMenu(Droit.mnuComptaPaiementSepare, MenuTool, False)
                ' The closing entry sits in the accounting block. Its right,
                ' Droit.mnuElretraCloture, also governs the options entry and most configuration
                ' entries below.
                Case "mnuElretraCloture"
                    Autorisation.AccesMenu(Droit.mnuElretraCloture, MenuTool, False)

                Case "mnuSpecial"
                Case "mnuSpecialCheque"

                Case "mnuOutil"
                Case "mnuOutilExterne"
                    Autorisation.AccesMenu(Droit.mnuOutilExterne, MenuTool, False)
                Case "mnuOutilMaintenance"
                    Autorisation.AccesMenu(Droit.mnuOutilMaintenance, MenuTool, False)
                Case "mnuOutilBase"

                Case "mnuOutilCalandar"
                Case "mnuOutilCalc"
                Case "mnuOutilNotepad"
                Case "mnuOutilNote"
                Case "mnuOutilOption"
                    ' Options are checked against the closing right, not a tools right.
                    Autorisation.AccesMenu(Droit.mnuElretraCloture, MenuTool, False)

                Case "mnuConfig"
                Case "mnuConfigForfait"
                    Autorisation.AccesMenu(Droit.mnuElretraCloture, MenuTool, False)
                Case "mnuConfigBourses"
                    Autorisation.AccesMenu(Droit.mnuElretraCloture, MenuTool, False)
                Case "mnuConfigSubventions"
                    Autorisation.AccesMenu(Droit.mnuElretraCloture, MenuTool, False)
                Case "mnuConfigPeriodes"
                    Autorisation.AccesMenu(Droit.mnuElretraCloture, MenuTool, False)
                Case "mnuConfigCategorie"
                    Autorisation.AccesMenu(Droit.mnuElretraCloture, MenuTool, False)
                Case "mnuConfigMotifRO"
                    Autorisation.AccesMenu(Droit.mnuElretraCloture, MenuTool, False)
                Case "mnuConfigMotifSubvention"
                    Autorisation.AccesMenu(Droit.mnuElretraCloture, MenuTool, False)

                Case "mnuConfigEditionPerso"
                    ' Custom editions are the only configuration entry tied to
                    ' Droit.mnuEditCreance.
                    Autorisation.AccesMenu(Droit.mnuEditCreance, MenuTool, False)

                Case "mnuConfigStatELRETRA"
                    Autorisation.AccesMenu(Droit.mnuElretraCloture, MenuTool, False)

                    '---------------------------------------------------------------------CONFIG
                    ' Cache tous les items qui ne doivent pas être accessible pour les droits actuels
                Case "mnuConfigBanque"
                    ' Bank setup and account setup both depend on Droit.mnuConfigBanque.
                    Autorisation.AccesMenu(Droit.mnuConfigBanque, MenuTool, False)
                Case "mnuConfigCompte"
                    Autorisation.AccesMenu(Droit.mnuConfigBanque, MenuTool, False)
                Case "mnuConfigSourceEtTypeAvance"
                    Autorisation.AccesMenu(Droit.mnuElretraCloture, MenuTool, False)
                Case "mnuConfigCompteEtab"
                    Autorisation.AccesMenu(Droit.mnuElretraCloture, MenuTool, False)
                Case "mnuConfigEtab"
                    Autorisation.AccesMenu(Droit.mnuOutilExterne, MenuTool, False)
                Case "mnuConfigVacances"
                    Autorisation.AccesMenu(Droit.mnuOutilExterne, MenuTool, False)

                ' The configuration check entry has no rights check, so it keeps whatever state it
                ' had before the call.
                Case "mnuHelpVerifConfig"

                    '-------------------------------------------------------------------HELP

                Case "mnuFenetre"
                Case "mnuFenetreListe"

                Case "mnuHelp"
                Case "mnuHelpAfficherElretra"
                Case "mnuHelpSynchroHeure"
                Case "mnuHelpFAQ"
                Case "mnuHelpAssistance"
                Case "mnuHelpTeleMaintenance"
                Case "mnuHelpAccesEspaceClient"
                Case "mnuHelpTSAssistance"
                Case "mnuHelpEvenementSoft"
                Case "mnuHelpWEB"
                Case "mnuHelpWebTS"
                Case "mnuHelpWebShare"
                Case "mnuHelpFTP"
                Case "mnuHelpSendMail"
                Case "mnuHelpActualite"
                Case "mnuHelpHistoVersion"
                Case "mnuHelpMajNET"
                Case "mnuHelpAbout"

                    'BOUTONS TOOLBAR 
                Case "mnuBtnTS"

            End Select
        Next

        'INITIALISATION DES BOUTONS DE LA TOOLBAR
        MenuELRETRA.Tools("mnuFichierEleves").SharedProps.Visible = False
    End Sub

    ''' <summary>
    ''' Returns True when the active form is in entry mode, or when any open form is one of the
    ''' listed types (Crystal viewer, RTF editor, report, stop-processing, wizard, TS popup, message
    ''' box); otherwise it returns False.
    ''' </summary>
    Private Function IsAppliOccuppee() As Boolean
        ' AndAlso keeps ModeSaisie from being read when no form is active; in that case the scan
        ' of open forms still runs.
        If Not FormActive Is Nothing AndAlso FormActive.ModeSaisie Then
            Return True
        Else
            ' My.Application.OpenForms holds every open form of the application, not only children
            ' of this window, so a report or message box opened from anywhere counts as busy.
            For Each FrmForEach As Windows.Forms.Form In My.Application.OpenForms
                ' An exception raised while testing one form is discarded and the scan moves on,
                ' so that form counts as not busy.
                Try
                    If TypeOf FrmForEach Is Crystal.frmCrystal OrElse _
                    TypeOf FrmForEach Is Forms.frmEditeurRTF OrElse _
                    TypeOf FrmForEach Is Forms.frmRapport OrElse _
                    TypeOf FrmForEach Is Forms.frmStopTraitement OrElse _
                    TypeOf FrmForEach Is Forms.frmWizard OrElse _
                    TypeOf FrmForEach Is Forms.PopupTS OrElse _
                    TypeOf FrmForEach Is Message.frmMessageBox Then
                        ' The first matching form ends the scan, so two open report windows give
                        ' the same result as one.
                        Return True
                    End If

                Catch ex As Exception

                End Try
            Next
            ' Reached when no open form matches, including when the collection is empty.
            Return False
        End If
    End Function

#End Region

End Class
