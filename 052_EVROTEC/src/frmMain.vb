' Declares the controls of the form frmMain, along with a few fields that hold its state while it
' runs. The control fields mix standard Windows Forms types with Infragistics check editors, combo
' editors, numeric and masked editors, grids, tab controls, labels and buttons. Each of them is
' declared WithEvents, so handlers can attach to it through Handles clauses. The class is Partial,
' so these fields merge into one frmMain type with any other Partial declaration of it. The
' Imports bring the VELRELIA namespaces and Infragistics.Win into scope, so type names can be used
' without qualification.
Imports System.Runtime.InteropServices
Imports System.Threading

Imports VELRELIA.Affichage.Afficheur
Imports VELRELIA.Environnement
Imports VELRELIA.Graphisme
Imports VELRELIA.Affichage
Imports VELRELIA.Conversion
Imports VELRELIA.IO
Imports VELRELIA.Web
Imports VELRELIA.Passe
Imports VELRELIA.Validation
Imports VELRELIA.DataClass

Imports VELRELIA.Config
Imports VELRELIA.Global
Imports VELRELIA.DriverPIC
Imports VELRELIA.Ressources
Imports VELRELIA.Database
Imports VELRELIA.ControlsLook

Imports Infragistics.Win

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds non-control components registered with the form; disposing this container disposes
    ''' each component added to it, so it stays Nothing when no such component is created.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Because this field and the ones below are WithEvents, assigning a new instance to any of
    ''' them detaches Handles-bound handlers from the old control and attaches them to the new one;
    ''' assigning Nothing leaves the handlers attached to no control.
    ''' </summary>
    Friend WithEvents GroupBox42 As System.Windows.Forms.GroupBox
    Friend WithEvents chkSelf_AfficheMotifOpp As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkSelf_TicketStg As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkSelf_SoucheStg As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkSelf_Login As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkRSV_PasReservSelf As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cmdSelfFileAttente_AutreRepas As Infragistics.Win.Misc.UltraButton
    ''' <summary>
    ''' Grid fields expose their rows through the Infragistics data binding of UltraGrid, so the
    ''' rows they show come from whatever data source is bound to them rather than from this
    ''' declaration.
    ''' </summary>
    Friend WithEvents grdSelf_FileAttente As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents cmdSelfInhibePlage_AutreRepas As Infragistics.Win.Misc.UltraButton
    Friend WithEvents grdSelf_InhibePlage As Infragistics.Win.UltraWinGrid.UltraGrid
    ''' <summary>
    ''' Tab controls here and below own their page controls, and the shared controls page holds
    ''' controls that appear on every tab of the same control.
    ''' </summary>
    Friend WithEvents tabSelfAvance As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl10 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl12 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl14 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents UltraTabControl1 As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage3 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl15 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl16 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents GroupBox33 As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox31 As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox10 As System.Windows.Forms.PictureBox
    Friend WithEvents UltraPictureBox2 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents lblTitrePortServerBDD As System.Windows.Forms.Label
    Friend WithEvents lblTitreIpServerBDD As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents txtGen_CheminURL As Infragistics.Win.UltraWinEditors.UltraTextEditor
    ''' <summary>
    ''' The IP fields use masked editors and the port fields use numeric editors, so the input
    ''' format is set by each editor's mask or numeric settings rather than by free text.
    ''' </summary>
    Friend WithEvents txtGen_IpLocal As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents txtGen_PortLocal As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents txtGen_IpReseau As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents txtGen_PortReseau As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    ''' <summary>
    ''' These four radio buttons pick one path type; Windows Forms makes radio buttons exclusive
    ''' only among siblings that share the same parent container.
    ''' </summary>
    Friend WithEvents optGen_CheminUSB As System.Windows.Forms.RadioButton
    Friend WithEvents optGen_CheminURL As System.Windows.Forms.RadioButton
    Friend WithEvents optGen_CheminLocal As System.Windows.Forms.RadioButton
    Friend WithEvents optGen_CheminReseau As System.Windows.Forms.RadioButton
    Friend WithEvents UltraLabel21 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel29 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents imgFeuVert As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox15 As System.Windows.Forms.PictureBox
    Friend WithEvents cboSelf_DureeOuverture As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cboACC_DureeOuverture As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents numSelf_PortComAfficheur As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents chkSelf_ActiverAfficheur As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents lblTitreSecoursCOM As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents chkPic_EteindrePic As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents numPic_FiltragePassage As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents imgPIC As System.Windows.Forms.PictureBox
    Friend WithEvents lblLastDetect As System.Windows.Forms.Label
    Friend WithEvents Label92 As System.Windows.Forms.Label
    Friend WithEvents cboSelf_BioSvgFrequence As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents txtSelf_BioSvgRepertoire As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label91 As System.Windows.Forms.Label
    Friend WithEvents cmdSelf_Biometrie_Refresh As Infragistics.Win.Misc.UltraButton
    ''' <summary>
    ''' In a CheckedListBox, the ticked state of an item is kept apart from its selection and is
    ''' read through CheckedItems or CheckedIndices, not SelectedItems.
    ''' </summary>
    Friend WithEvents lstSelf_AdrBio As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label90 As System.Windows.Forms.Label
    Friend WithEvents chkSelf_BioPropagerMains As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cboGenFormatCarte2 As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents UltraLabel50 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cboKSK_ReservTicket As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents Label97 As System.Windows.Forms.Label
    Friend WithEvents pnlKSK_RS232 As System.Windows.Forms.Panel
    Friend WithEvents chkKSK_Rs232Hybride As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents lblGen_InfoCodage As System.Windows.Forms.Label
    ''' <summary>
    ''' Masked editor, so the text it returns follows its input mask, and empty mask positions can
    ''' appear in the raw value until the user fills them.
    ''' </summary>
    Friend WithEvents txtKSK_HeureLimiteJPlus1 As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents Label98 As System.Windows.Forms.Label
    Friend WithEvents lblKSK_AplonWarningPasServeur As System.Windows.Forms.Label
    Friend WithEvents pnlKSK_AplonConfigServeur As System.Windows.Forms.Panel
    Friend WithEvents chkACC_UseOuverturePermanente As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkKSK_RestrictInternet As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cboKSK_MonnayeurType As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents UltraLabel51 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Label99 As System.Windows.Forms.Label
    Friend WithEvents lstKSK_AppliCompte As System.Windows.Forms.CheckedListBox
    Friend WithEvents lblKSK_AppliCompte As System.Windows.Forms.Label
    Friend WithEvents cmdKSK_AppliCompteRaffraichir As Infragistics.Win.Misc.UltraButton
    Friend WithEvents chkSelf_NePasAfficherPhoto As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkCFT_NePasAfficherPhoto As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cboKSK_PortComCB As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents UltraLabel53 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cboPortComDetect As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cboCFT_PortComAfficheur As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents imgKSK_infoCB As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents lblKSK_infoCB As System.Windows.Forms.Label
    Friend WithEvents chkKSK_CB As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cboKSK_MonnayeurFonctionnement As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents UltraLabel12 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblKSK_RSDepil As System.Windows.Forms.Label
    Friend WithEvents cmdKSK_DetectRSDepil As Infragistics.Win.Misc.UltraButton
    Friend WithEvents chkKSK_CarteOublieTemporaireRAZ As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkKSK_WebTjrsAccessible As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkKSK_EtatTG2460 As Infragistics.Win.UltraWinEditors.UltraCheckEditor

    'Variables des textes

    Public fTransPic As frmTransPIC

    ''' <summary>
    ''' Private XMLConfig instance kept for the form's own use; it stays Nothing until assigned, so
    ''' any read before assignment fails with a null reference.
    ''' </summary>
    Private ConfigEVROTECSave As VELRELIA.Config.XMLConfig


    ''' <summary>
    ''' Being a Const, the value 15 is substituted at every use when the code is compiled, so any
    ''' loop or array bound built on it changes together if it is edited.
    ''' </summary>
    Private Const NB_BORNES_MAX As Integer = 15
    ''' <summary>
    ''' Starts as False, the Boolean default, and stays so until code in the class sets it.
    ''' </summary>
    Private bFileEVROTECExist As Boolean

End Class
