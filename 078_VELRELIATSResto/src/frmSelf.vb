' Declares the controls of the frmSelf form as one part of a partial class that derives from
' FormTS and carries the designer-generated attribute. Every control is a Friend WithEvents field.
' Friend lets other code in the same assembly reach it, and WithEvents lets methods of the class
' attach to its events through Handles clauses. Each reference stays Nothing until something
' assigns it. Several groups repeat once per Elv, Com and Stg suffix, and a public DMM field of
' the nested DebitManuelMultiple type sits with the variables at the end. Option Strict Off
' applies only to this file, so code here may use late binding and implicit narrowing conversions,
' which fail only at run time.
Option Strict Off
Option Explicit On

Imports Infragistics.Win.UltraWinChart
Imports Infragistics.Win.UltraWinChart.ChartTypes
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win


Imports VELRELIA.Ressources
Imports VELRELIA.Environnement.Session
Imports VELRELIA.Environnement
Imports VELRELIA.Conversion
Imports VELRELIA.Passe
Imports VELRELIA.Edition
Imports VELRELIA.Web
Imports VELRELIA.DataClass
Imports VELRELIA.TSReserv
Imports VELRELIA.TSConfig
Imports VELRELIA.TSPrint
Imports VELRELIA.PDALib
Imports VELRELIA.PDALib.PDAClientDevice


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmSelf
    Inherits VELRELIA.Forms.FormTS

    ''' <summary>
    ''' Plain IContainer reference, declared without WithEvents, so no Handles clause can target it;
    ''' it stays Nothing until assigned.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' From here on, assigning a new object to a WithEvents field moves its Handles-based handlers
    ''' from the old control to the new one, and assigning Nothing detaches them, so replace
    ''' controls only through these fields.
    ''' </summary>
    Friend WithEvents grpInfo As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents lblTexteInfo1 As System.Windows.Forms.Label
    Friend WithEvents UltraPictureBox1 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblTitreHisto As System.Windows.Forms.Label
    ''' <summary>
    ''' Project edit/detail button set; BoutonsLimiteCouvert further down is a second, independent
    ''' instance of the same TS_BoutonsEditDetail type.
    ''' </summary>
    Friend WithEvents BoutonsHistoSupprimer As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents cmdDebitManuelMultiple As VELRELIA.ControlsLook.TS_BoutonSelection
    ''' <summary>
    ''' These journal and monthly checks are standard WinForms CheckBox controls, while the
    ''' authorisation and inclusion checks further down are Infragistics UltraCheckEditor, so event
    ''' signatures and properties differ between the two groups.
    ''' </summary>
    Friend WithEvents chkJournalOubliCarte As System.Windows.Forms.CheckBox
    Friend WithEvents chkJournalAnomalie As System.Windows.Forms.CheckBox
    Friend WithEvents chkJournalPassage As System.Windows.Forms.CheckBox
    Friend WithEvents chkAbsentRepas As System.Windows.Forms.CheckBox
    Friend WithEvents chkRepasConsomme As System.Windows.Forms.CheckBox
    Friend WithEvents chkEditionInclureCafet As System.Windows.Forms.CheckBox
    Friend WithEvents chkRecapMois As System.Windows.Forms.CheckBox
    Friend WithEvents chkDetailMois As System.Windows.Forms.CheckBox
    Friend WithEvents chkTotalRepas As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Infragistics numeric editor; under Option Strict Off its value can go into a typed variable
    ''' without an explicit conversion, and a value that cannot convert throws only when that line
    ''' runs.
    ''' </summary>
    Friend WithEvents cptJourPresence As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblTitreJourPresence2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmdStatImprimer As VELRELIA.ControlsLook.TS_BoutonPrint
    ''' <summary>
    ''' One ToolTip component for the whole form; tip text is set per control on this single
    ''' instance rather than on each control.
    ''' </summary>
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents lblTexte1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblAsterisque As Infragistics.Win.Misc.UltraLabel
    ''' <summary>
    ''' The asterisk labels come in two rows of three, one per Elv, Com and Stg suffix, with the
    ''' same suffixes as the per-suffix checks declared below.
    ''' </summary>
    Friend WithEvents lblAsterisque1Elv As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblAsterisque1Com As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblAsterisque1Stg As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblAsterisque2Elv As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblAsterisque2Com As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblAsterisque2Stg As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents grpExploitSelf As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents grpAvertissement As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents lblTitreAverto3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreAverto1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreAverto2 As Infragistics.Win.Misc.UltraLabel
    ''' <summary>
    ''' Six checks in three pairs: each of Elv, Com and Stg has a BorneInterdit check and a Quota
    ''' check, declared in the same order for every suffix.
    ''' </summary>
    Friend WithEvents chkAutorisationElvBorneInterdit As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkAutorisationElvQuota As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkAutorisationComBorneInterdit As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkAutorisationComQuota As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkAutorisationStgBorneInterdit As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkAutorisationStgQuota As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents imgForm As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents grpRepasStat As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' The statistics area has its own usage option, apply button and filter; the absence and
    ''' prevision areas declare their own filters (filtreAbsence, filtrePrevision), so each area's
    ''' selection is held by a separate control instance.
    ''' </summary>
    Friend WithEvents optUsageStat As VELRELIA.ControlsLook.TS_OptUsage
    Friend WithEvents cmdAppliquerStat As VELRELIA.ControlsLook.TS_BoutonAppliquer
    Friend WithEvents grpFiltreStat As System.Windows.Forms.GroupBox
    Friend WithEvents filtreStat As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents grpAbsence As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Infragistics option set: only one of its items can be checked at a time, unlike the
    ''' independent check editors elsewhere on the form.
    ''' </summary>
    Friend WithEvents optAbsencePresence As Infragistics.Win.UltraWinEditors.UltraOptionSet
    ''' <summary>
    ''' Two separate day-count editors, one for consecutive and one for non-consecutive days, each
    ''' followed by its own label field.
    ''' </summary>
    Friend WithEvents cptJourAbsenceConsecutif As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents cptJourAbsenceNonConsecutif As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblTitreAbsenceJourNonConsecutif2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreAbsenceJourConsecutif2 As Infragistics.Win.Misc.UltraLabel
    ''' <summary>
    ''' Tab page control named for absences; an UltraTabPageControl is shown only while its tab is
    ''' selected in the owning tab control.
    ''' </summary>
    Friend WithEvents tabPageAbsences As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents lblTitreAbsence As System.Windows.Forms.Label
    Friend WithEvents grpSelectionAbsence As System.Windows.Forms.GroupBox
    Friend WithEvents filtreAbsence As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents cmdImprimerAbsence As VELRELIA.ControlsLook.TS_BoutonPrint
    Friend WithEvents grpPeriodeAbsence As System.Windows.Forms.GroupBox
    Friend WithEvents tsPeriodeAbsence As VELRELIA.ControlsLook.TS_Periode
    ''' <summary>
    ''' Project grid type TS_Grid; the form declares four of them (grdAbsence, grdRepasJour,
    ''' grdRepasMois, grdLimiteCouvert), each a separate instance with its own data.
    ''' </summary>
    Friend WithEvents grdAbsence As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents cmdAppliquerAbsence As VELRELIA.ControlsLook.TS_BoutonAppliquer
    Friend WithEvents grdRepasJour As VELRELIA.ControlsLook.TS_Grid
    ''' <summary>
    ''' The absent-diners area pairs a sort combo with a filter control, the same combo-plus-filter
    ''' shape used by the other listing options.
    ''' </summary>
    Friend WithEvents triAbsentsRepas As VELRELIA.ControlsLook.TS_ComboTri
    Friend WithEvents filterAbsentsRepas As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents lblTitreStat As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents grpEdition As System.Windows.Forms.GroupBox
    Friend WithEvents grpGraphStat As System.Windows.Forms.GroupBox
    Friend WithEvents chkHistoCafetCJ As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkHistoCafet As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    ''' <summary>
    ''' Infragistics shared-controls page: a control placed on it shows on every tab of its tab
    ''' control rather than on one page; three such pages are declared, numbered 1, 2 and 5.
    ''' </summary>
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    ''' <summary>
    ''' Main tab control of the form, of the project's TS_TabControl type rather than a bare
    ''' UltraTabControl like tabForcage and tabConfiguration.
    ''' </summary>
    Friend WithEvents tabSelf As VELRELIA.ControlsLook.TS_TabControl
    ''' <summary>
    ''' Threshold editor; this declaration sets no minimum, maximum or default, so any bounds come
    ''' from wherever the control is configured.
    ''' </summary>
    Friend WithEvents cptExploitSelf_Seuil_Averto As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents chkAutorisationRepasNonReserve As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    ''' <summary>
    ''' Three global authorisation checks (RepasNonReserve, Opp, RepasNonPrevu) with no suffix; the
    ''' per-suffix checks below repeat NonReserve, NonPrevu and Opp for each of Elv, Com and Stg.
    ''' </summary>
    Friend WithEvents chkAutorisationOpp As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkAutorisationRepasNonPrevu As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    ''' <summary>
    ''' Tab control followed by the pages tabPageElv, tabPageCom and tabPageStg, each declared with
    ''' its own fraForce group box and set of checks.
    ''' </summary>
    Friend WithEvents tabForcage As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage5 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents tabPageElv As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents fraForceElv As Infragistics.Win.Misc.UltraGroupBox
    ''' <summary>
    ''' Eight authorisation checks for Elv; the Com block below repeats the same eight names, so
    ''' adding a rule means adding one field for each suffix.
    ''' </summary>
    Friend WithEvents chkAutorisationElvOublieCarteArg As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkAutorisationElvOublieCarteFor As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkAutorisationElvNonPrevu As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkAutorisationElvNonReserve As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkAutorisationElvSoldeNeg As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkAutorisationElvHorsPlage As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkAutorisationElvOpp As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkAutorisationElvPassageMulti As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    ''' <summary>
    ''' Arg and For label/editor pairs for the Elv NbMulti counts; Com repeats the same four fields
    ''' further down.
    ''' </summary>
    Friend WithEvents lblTitreExploitSelf_NbMulti_Elv_Arg As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreExploitSelf_NbMulti_Elv_For As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cptExploitSelf_NbMulti_Elv_Arg As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents cptExploitSelf_NbMulti_Elv_For As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents tabPageCom As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents fraForceCom As Infragistics.Win.Misc.UltraGroupBox
    ''' <summary>
    ''' Com copy of the eight Elv authorisation checks, in the same order.
    ''' </summary>
    Friend WithEvents chkAutorisationComOublieCarteArg As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkAutorisationComOublieCarteFor As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkAutorisationComNonPrevu As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkAutorisationComNonReserve As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkAutorisationComSoldeNeg As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkAutorisationComHorsPlage As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkAutorisationComOpp As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkAutorisationComPassageMulti As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    ''' <summary>
    ''' Com copy of the NbMulti Arg/For labels and editors.
    ''' </summary>
    Friend WithEvents lblTitreExploitSelf_NbMulti_Com_Arg As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreExploitSelf_NbMulti_Com_For As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cptExploitSelf_NbMulti_Com_Arg As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents cptExploitSelf_NbMulti_Com_For As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents tabPageStg As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents fraForceStg As Infragistics.Win.Misc.UltraGroupBox
    ''' <summary>
    ''' Stg declares only seven authorisation checks, with no PassageMulti check and no NbMulti
    ''' Arg/For editors, so code that walks all three suffixes must handle Stg apart.
    ''' </summary>
    Friend WithEvents chkAutorisationStgOublieCarteArg As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkAutorisationStgOublieCarteFor As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkAutorisationStgNonPrevu As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkAutorisationStgNonReserve As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkAutorisationStgSoldeNeg As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkAutorisationStgHorsPlage As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkAutorisationStgOpp As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    ''' <summary>
    ''' Second repas grid, the monthly counterpart of grdRepasJour.
    ''' </summary>
    Friend WithEvents grdRepasMois As VELRELIA.ControlsLook.TS_Grid
    ''' <summary>
    ''' Six sort combos whose names match the journal and monthly checks above; with triAbsentsRepas
    ''' and triPrevisionRepas the form has eight TS_ComboTri fields.
    ''' </summary>
    Friend WithEvents triJournalPassage As VELRELIA.ControlsLook.TS_ComboTri
    Friend WithEvents triJournalAnomalie As VELRELIA.ControlsLook.TS_ComboTri
    Friend WithEvents triJournalOubliCarte As VELRELIA.ControlsLook.TS_ComboTri
    Friend WithEvents triDetailMois As VELRELIA.ControlsLook.TS_ComboTri
    Friend WithEvents triRecapMois As VELRELIA.ControlsLook.TS_ComboTri
    Friend WithEvents triRepasConso As VELRELIA.ControlsLook.TS_ComboTri
    Friend WithEvents grpComptabiliserPrevision As System.Windows.Forms.GroupBox
    Friend WithEvents grpPeriodePrevision As System.Windows.Forms.GroupBox
    Friend WithEvents grpSelectionPrevision As System.Windows.Forms.GroupBox
    Friend WithEvents filtrePrevision As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents grpEditionPrevision As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Printer selector used only by the prevision edition; the other print buttons declare no
    ''' printer combo of their own.
    ''' </summary>
    Friend WithEvents cboImprimantePrevision As VELRELIA.ControlsLook.TS_SelectPrinter
    Friend WithEvents cmdImprimerPrevision As VELRELIA.ControlsLook.TS_BoutonPrint
    Friend WithEvents optEditionPrevision As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents grpInclurePrevision As System.Windows.Forms.GroupBox
    Friend WithEvents grpRepasPrevision As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Prevision accounting and inclusion checks: Quota and Reserv accounting, then Inclure0 and
    ''' one inclusion check each for Commensal, Eleve and Stagiaire.
    ''' </summary>
    Friend WithEvents chkComptabiliserQuota As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkComptabiliserReserv As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkInclure0 As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkInclureCommensal As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkInclureEleve As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkInclureStagiaire As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    ''' <summary>
    ''' Date editor for the day; Infragistics date editors expose their value as Object, so reading
    ''' it under Option Strict Off converts implicitly.
    ''' </summary>
    Friend WithEvents dtJour As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    ''' <summary>
    ''' Plain UltraButton, whereas the other print buttons use the project's TS_BoutonPrint type.
    ''' </summary>
    Friend WithEvents cmdEditionImprimer As Infragistics.Win.Misc.UltraButton
    Friend WithEvents chkAbsRepasInclureOpp As System.Windows.Forms.CheckBox
    Friend WithEvents chkTotalRepasBorne As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Filter tied to the borne total; filterTotalRepasNiveau below is a separate filter for the
    ''' niveau total.
    ''' </summary>
    Friend WithEvents filterTotalRepasBorne As VELRELIA.ControlsActif.TS_Filtrer
    ''' <summary>
    ''' Configuration tab control with two pages declared next, one for exploitation settings and
    ''' one for the couvert limit grid and its edit buttons.
    ''' </summary>
    Friend WithEvents tabConfiguration As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage2 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents tabPageConfigExploitation As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabPageConfigLimiteCouvert As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents BoutonsLimiteCouvert As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents grdLimiteCouvert As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkTotalRepasNiveau As System.Windows.Forms.CheckBox
    Friend WithEvents filterTotalRepasNiveau As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
    ''' <summary>
    ''' One NbRepasNeg editor per suffix, each preceded by its own label (UltraLabel4, UltraLabel6,
    ''' UltraLabel8).
    ''' </summary>
    Friend WithEvents cptExploitSelf_NbRepasNeg_Elv As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents UltraLabel6 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cptExploitSelf_NbRepasNeg_Com As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents UltraLabel8 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cptExploitSelf_NbRepasNeg_Stg As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents chkEditionInclureCJ As System.Windows.Forms.CheckBox
    Friend WithEvents pctEditionAccolade As System.Windows.Forms.PictureBox
    Friend WithEvents cmdEditionAvis As VELRELIA.ControlsLook.TS_Bouton
    Friend WithEvents lblStatAucuneDonnee As System.Windows.Forms.Label
    Friend WithEvents chkStatMoyenne As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Panel holding the average-related controls, declared between the chkStatMoyenne check and
    ''' the spnStatEcrete editor.
    ''' </summary>
    Friend WithEvents pnlStatMoyenne As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents spnStatEcrete As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    ''' <summary>
    ''' Option set for the reservation prevision, declared next to an unnamed Label42 and GroupBox1.
    ''' </summary>
    Friend WithEvents optPrevReserv As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents UltraPictureBox2 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents chkAbsRepasExclureForfaitModuleJourArgent As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Project establishment combo used by the edition controls.
    ''' </summary>
    Friend WithEvents cboEditionEtab As VELRELIA.ControlsLook.TS_ComboEtab
    Friend WithEvents chkTotalRepasBorneRecapMois As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' The ForfaitModuleJourArgent exclusion exists twice, as a CheckBox for absences and as an
    ''' UltraCheckEditor for prevision, so the two are read through different control types.
    ''' </summary>
    Friend WithEvents chkPrevisionExclureForfaitModuleJourArgent As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkComptabiliserDroitsCafet As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents optRecap As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents triPrevisionRepas As VELRELIA.ControlsLook.TS_ComboTri
    Friend WithEvents chkControlSoldeReserv As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    ''' <summary>
    ''' Prevision compute button, an UltraButton like cmdEditionImprimer.
    ''' </summary>
    Friend WithEvents cmdCalculPrevision As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraPictureBox5 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents UltraPictureBox4 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents UltraPictureBox3 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    ''' <summary>
    ''' Numeric editor for the forgotten-card count, paired with the label declared after it.
    ''' </summary>
    Friend WithEvents updNbOubliCarte As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblTitreNbOubliCarte As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkAbsRepasExclurePltStdCafeteria As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Passage count editor paired with UltraLabel2.
    ''' </summary>
    Friend WithEvents cptPassageMulti As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkTotalRepasDetailBorne As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Six step images declared in the order 2, 4, 5, 6, 1, 3; field declaration order has no
    ''' effect at run time, so the number in each name is what identifies the step.
    ''' </summary>
    Friend WithEvents imgEtape2 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents imgEtape4 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents imgEtape5 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents imgEtape6 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents imgEtape1 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents imgEtape3 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    ''' <summary>
    ''' Anomaly journal combo and its option to include passage attempts, with the title label for
    ''' that group.
    ''' </summary>
    Friend WithEvents cboJournalAnomalie As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents chkJournalAnomalieInclureTentativesPassage As System.Windows.Forms.CheckBox
    Friend WithEvents lblTitreJournalAnomalie As Infragistics.Win.Misc.UltraLabel


    '//-----------------------------------------------------------------------
    '// Déclaration des méthodes génériques
    '//-----------------------------------------------------------------------

#Region " Variables et références génériques "

    '================================================
    '= Classe  : frmSelf
    '= Date    : Jul 2007
    '= Version : 3.3.0.0
    '= Commentaire : Déclaration des variables
    '================================================

    '//-----------------------------------------------------------------------
    '// Références et variables
    '//-----------------------------------------------------------------------

#Region "Références et variables"

    '***************************************
    '* Objet
    '***************************************

    'Déclaration des ressources 


    Public DMM As frmSelf.DebitManuelMultiple


    '= ce Boolean sert a savoir si l'enregistrement est fait par acutalisation ,ou par le souligné rouge
    '= Elle a donc pour but de d'executer ou non la validation sur toute la ligne

#End Region 'Références et variables

#End Region 'Variables et références génériques


End Class
