' Declares the child controls of a partial form class derived from VELRELIA.Forms.FormTS: a tab
' control, group boxes and panels, masked editors, combo editors, a grid with edit buttons, a
' color picker and picture boxes. Each field except components is Friend WithEvents, so code in
' the same assembly can reach the control directly, and any Handles clause in the class that names
' the field receives that control's events. Option Strict Off lets this part of the class use late
' binding and implicit narrowing conversions.
Option Strict Off
Option Explicit On

Imports VELRELIA.Classes

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmEtab
	Inherits VELRELIA.Forms.FormTS

	''' <summary>
	''' An IContainer disposes every component added to it when it is itself disposed. This field is
	''' Private and not WithEvents, unlike the control fields that follow.
	''' </summary>
	Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Reassigning a WithEvents field detaches its Handles methods from the old object and attaches
    ''' them to the new one, so a control replaced at run time keeps its event bindings.
    ''' </summary>
    Friend WithEvents tabEtab As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents pnlConfig As System.Windows.Forms.Panel
    Friend WithEvents cboEtabConfig_Codage As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents imgBanque As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents lblTitreEtabInfos_Couleur As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cboEtabInfos_Couleur As Infragistics.Win.UltraWinEditors.UltraColorPicker
    Friend WithEvents txtEtabInfos_Couleur As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents optPorteOuverte As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents grpAdministratif As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents grpFonction As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents grpCoordonnee As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents grpCarte As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents grpAcces As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents lblTitrePorteOuverte As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents grpJOuvres As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cmdIdem As Infragistics.Win.Misc.UltraButton
    Friend WithEvents grdCarteMulti As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents lblTitreEtabConfig_Codage As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents BoutonsCarteMulti As VELRELIA.ControlsLook.TS_BoutonsEditDetail

    Friend WithEvents xgrpAutreInfo As Infragistics.Win.Misc.UltraExpandableGroupBox
    ''' <summary>
    ''' UltraExpandableGroupBoxPanel is the client area of an UltraExpandableGroupBox, so controls
    ''' placed on it are hidden when the group box is collapsed.
    ''' </summary>
    Friend WithEvents UltraExpandableGroupBoxPanel1 As Infragistics.Win.Misc.UltraExpandableGroupBoxPanel
    Friend WithEvents pnlAutreInfo As System.Windows.Forms.Panel
    ''' <summary>
    ''' UltraMaskedEdit accepts only characters that fit its input mask, so each masked field from
    ''' here on takes a fixed-format entry rather than free text.
    ''' </summary>
    Friend WithEvents txtMaxPrelevement As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    ''' <summary>
    ''' A single ToolTip component can supply hint text for any number of controls through
    ''' SetToolTip.
    ''' </summary>
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents txtNumTresor As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents txtNumNne As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents txtBdfRemet As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents txtBdfGuichet As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents txtBic As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents txtIban As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents lblTitreAffichage As System.Windows.Forms.Label
    Friend WithEvents grpAffichage As Infragistics.Win.Misc.UltraGroupBox
    ''' <summary>
    ''' These group boxes are the standard WinForms GroupBox rather than the Infragistics
    ''' UltraGroupBox used for the other groups, so they take WinForms properties, not Infragistics
    ''' appearances.
    ''' </summary>
    Friend WithEvents grpIdentiteBancaireSepa As System.Windows.Forms.GroupBox
    Friend WithEvents pnlIdentiteBancaireSepa As System.Windows.Forms.Panel
    Friend WithEvents UltraLabel6 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtIcs As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents grpIdentiteBancaireEtabTeneurCompte As System.Windows.Forms.GroupBox
    Friend WithEvents UltraLabel7 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents pnlIdentiteBancaireEtabTeneurCompte As System.Windows.Forms.Panel
    Friend WithEvents txtEtabTeneurCompteIban As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents txtEtabTeneurCompteCodique As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents UltraLabel8 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel9 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cboEtabTeneurCompte As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents UltraLabel10 As Infragistics.Win.Misc.UltraLabel
    ''' <summary>
    ''' PictureBox, Label, Button and CheckBox are unqualified here, while the other declarations
    ''' use full names. They resolve only through an import, since this file imports just
    ''' VELRELIA.Classes; losing that import breaks these declarations alone.
    ''' </summary>
    Friend WithEvents imgLogo As PictureBox
    Friend WithEvents lblTitreGrpLogo As Label
    Friend WithEvents grpLogo As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents btnLogo As Button
    Friend WithEvents btnLogoEnlever As Button
    ''' <summary>
    ''' UltraComboEditor keeps its items in a ValueList, where each item pairs a stored DataValue
    ''' with the DisplayText shown to the user.
    ''' </summary>
    Friend WithEvents cboTypeCompte As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkEncaissElretraCreancePlusAncienne As CheckBox

End Class
