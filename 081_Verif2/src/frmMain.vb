' Declares the fields of the main form: the Windows Forms controls it shows and a few private
' state values. Each control field is Friend WithEvents, so any method of frmMain that names one
' of them in a Handles clause is subscribed to that control's events. Because the class is
' Partial, these declarations merge with every other Partial declaration of frmMain into one
' class, and all its code shares these fields. The DesignerGenerated attribute marks the class as
' one whose control layout the Visual Studio designer maintains. The Imports let types from the
' VELRELIA namespaces be named without qualification. The _Photocop dictionary starts as Nothing
' until created; once it exists, Dictionary.Add throws on a repeated tab key while the indexer
' replaces the existing entry.
Imports VELRELIA.Port
Imports VELRELIA.Config
Imports VELRELIA.DateTime
Imports VELRELIA.Conversion
Imports VELRELIA.Global
Imports VELRELIA.Environnement
Imports VELRELIA.DriverPIC
Imports VELRELIA.Passe
Imports System.ComponentModel
Imports VELRELIA.LecteurPortable
Imports VELRELIA.CAD30

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds non-visual components added to it; IContainer inherits IDisposable, and disposing the
    ''' container disposes each component it holds. It is Nothing until something assigns it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend makes each control reachable from any code in the same assembly, not only from the
    ''' form. With WithEvents, assigning a new control to the field moves Handles subscriptions to
    ''' that control, and setting the field to Nothing detaches them.
    ''' </summary>
    Friend WithEvents chkDeviceBusyBillet As System.Windows.Forms.CheckBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents cmdBilletReset As System.Windows.Forms.Button
    Friend WithEvents cmdMonnayeurReset As System.Windows.Forms.Button
    Friend WithEvents imgPICA3 As System.Windows.Forms.PictureBox
    Friend WithEvents imgPICCoul As System.Windows.Forms.PictureBox
    Friend WithEvents imgPICA4 As System.Windows.Forms.PictureBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents lblPICTempo As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblPlusMoins As System.Windows.Forms.Label
    Friend WithEvents cmdExpandPhotocop As System.Windows.Forms.Button
    Friend WithEvents lblCptCarte As System.Windows.Forms.Label
    Friend WithEvents lblNbCarte As System.Windows.Forms.Label
    Friend WithEvents lblSession As System.Windows.Forms.Label
    Friend WithEvents cmdOpenFileError As System.Windows.Forms.Button
    Friend WithEvents grpTG2460 As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox17 As System.Windows.Forms.PictureBox
    Friend WithEvents imgPresencePapier As System.Windows.Forms.PictureBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents imgBourrage As System.Windows.Forms.PictureBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents imgPresenceRouleau As System.Windows.Forms.PictureBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents cmdTG2460 As System.Windows.Forms.Button
    Friend WithEvents txtLogPrinter As System.Windows.Forms.TextBox
    Friend WithEvents imgBoutonFEED As System.Windows.Forms.PictureBox
    Friend WithEvents imgBoutonPRINT As System.Windows.Forms.PictureBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents imgPapierSortie As System.Windows.Forms.PictureBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents imgMoteur As System.Windows.Forms.PictureBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents txtAfficheurCB As System.Windows.Forms.TextBox
    Friend WithEvents cmdCBImprimer As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtTicketCB As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdCBClose As System.Windows.Forms.Button
    Friend WithEvents cmdCBOpen As System.Windows.Forms.Button
    Friend WithEvents grpCBTelecollecte As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' RadioButtons keep AutoCheck at its default of True unless set otherwise, and then checking
    ''' one unchecks its siblings in the same parent container. Buttons placed in different group
    ''' boxes therefore do not clear each other.
    ''' </summary>
    Friend WithEvents optCBTelecollecte As System.Windows.Forms.RadioButton
    Friend WithEvents grpCBTransaction As System.Windows.Forms.GroupBox
    Friend WithEvents grpCBAutre As System.Windows.Forms.GroupBox
    Friend WithEvents cmdAbandon As System.Windows.Forms.Button
    Friend WithEvents optCBAnnuler As System.Windows.Forms.RadioButton
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblMntTotal As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents chkDepileCJContinu As System.Windows.Forms.CheckBox
    Friend WithEvents lblCptDepileCj As System.Windows.Forms.Label
    Friend WithEvents cmdArreterDepileCj As System.Windows.Forms.Button
    Friend WithEvents cmdAcces As System.Windows.Forms.Button
    Friend WithEvents cmdRetard As System.Windows.Forms.Button
    ''' <summary>
    ''' optCoinValue5 and optCoinValue6 form one exclusive set only if they share a parent
    ''' container; otherwise both can be checked at once.
    ''' </summary>
    Friend WithEvents optCoinValue5 As System.Windows.Forms.RadioButton
    Friend WithEvents chkTubeFull5 As System.Windows.Forms.CheckBox
    Friend WithEvents optBiomSauveMain As System.Windows.Forms.RadioButton
    Friend WithEvents optBiomAff As System.Windows.Forms.RadioButton
    Friend WithEvents grpBiomPIC As System.Windows.Forms.GroupBox
    Friend WithEvents cmdBiomPIC As System.Windows.Forms.Button
    Friend WithEvents lblBiomLectureMain As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents PictureBox18 As System.Windows.Forms.PictureBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents chkBiomAutreFichier As System.Windows.Forms.CheckBox
    Friend WithEvents chkAplon As System.Windows.Forms.CheckBox
    Friend WithEvents chkPicUniversel As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox19 As System.Windows.Forms.PictureBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    ''' <summary>
    ''' A ComboBox starts with no selection, so SelectedIndex is -1 and SelectedItem is Nothing
    ''' until an item is chosen or set in code.
    ''' </summary>
    Friend WithEvents cboMonnayeurSelect As System.Windows.Forms.ComboBox
    Friend WithEvents optCoinValue6 As System.Windows.Forms.RadioButton
    Friend WithEvents lblCoinCount6 As System.Windows.Forms.Label
    Friend WithEvents optDepileurRSDepil As System.Windows.Forms.RadioButton
    Friend WithEvents cboAfficheur As System.Windows.Forms.ComboBox

#Region "Déclaration des variables et des événements privés"

    ''' <summary>
    ''' Boolean fields start False, so _Escape and _Depileur read False until form code sets them.
    ''' </summary>
    Private _Escape As Boolean
    Private _Depileur As Boolean

    ''' <summary>Date début allumage voyant photocop</summary>
    Private _dtVoyantPhotocop As Date

    ''' <summary>Général application pour préremplir les combobox</summary>
    Private _Appli As Appli
    ''' <summary>liste des photocopieurs à scruter
    ''' key = indice de l'onglet
    ''' </summary>
    Private _Photocop As Dictionary(Of Integer, CartePIC)

    ''' <summary>
    ''' Starts as Nothing until its first assignment, and calling an instance member such as Length
    ''' or Trim on it before then throws NullReferenceException.
    ''' </summary>
    Private _LastNumCarte As String

    ''' <summary>
    ''' Starts False. It is a separate field from the Checked state of chkAplon, so the two agree
    ''' only where code copies one into the other.
    ''' </summary>
    Private _APLON As Boolean
#End Region


#Region "Accès aux propriétés en écriture/lecture"

#End Region



#Region "Déclaration d'objets "

#End Region


End Class
