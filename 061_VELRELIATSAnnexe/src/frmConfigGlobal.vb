' Declares the controls of a global settings popup as the designer half of a partial class that
' inherits PopupTS. Several modules each get a licence text box and a title label, most with a
' configuration button. Alongside them are option checkboxes, a month combo, a server PC picker, a
' client-space code with a copy button and an FTP proxy panel. Every control is a Friend
' WithEvents field, so other parts of the class can wire events with Handles clauses, and
' assigning a new instance rehooks those handlers. Three private fields hold licence values across
' calls.
Imports System.Resources
Imports System.Windows.Forms
Imports System.Drawing
Imports VELRELIA.DataManager
Imports VELRELIA.Data
Imports VELRELIA.Data.Common
Imports VELRELIA.Data.TableAdapter
Imports VELRELIA.Business.Common
Imports VELRELIA.Business
Imports VELRELIA.Passerelle
Imports VELRELIA.Audio
Imports System.Threading.Thread
Imports System.ComponentModel
Imports Infragistics.Win
Imports System.Collections.Generic
Imports VELRELIA.Security
Imports VELRELIA.Forms
Imports Infragistics.Win.UltraWinGrid


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmConfigGlobal
    Inherits VELRELIA.Forms.PopupTS

    'Requise par le Concepteur de formulaires Windows
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents fields start as Nothing, and a Handles clause only takes effect once an instance
    ''' is assigned to the field.
    ''' </summary>
    Friend WithEvents cmdConfigOmt As Button
    Friend WithEvents chkSmtpFullSSL As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents txtLicenceImpressionCarte As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTitreImpressionCarte As Label
    Friend WithEvents cmdConfigCharlemagne As Button
    Friend WithEvents txtLicenceCharlemagne As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTitreCharlemagne As Label
    Friend WithEvents chkUseCantineGeree As CheckBox
    Friend WithEvents lblConfigSemaine As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkUseRevenuFiscalAuLieuDeQF As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cmdConfigCarteRegion As Button
    Friend WithEvents txtLicenceCarteRegion As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTitreCarteRegion As Label
    Friend WithEvents txtAttachmentDirectory As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtLicenceCollectivite As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTitreCollectivite As Label
    ''' <summary>
    ''' The three collectivite checkboxes are standard WinForms CheckBox controls while other
    ''' options use UltraCheckEditor, so code reading them must use each type's own properties.
    ''' </summary>
    Friend WithEvents grpCollectivite As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents chkCollectiviteAlsace As CheckBox
    Friend WithEvents chkCollectiviteValraZo As CheckBox
    Friend WithEvents cboMoisDebutAnneeSco As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents UltraLabel20 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents pnlPcServeur As Panel
    Friend WithEvents cmdPcServeur As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblTitrePcServeur As Label
    Friend WithEvents cboPcServeur As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents chkCollectiviteAlsaceAlias As CheckBox
    Friend WithEvents cmdCopyCREC As Button
    Friend WithEvents grpEspaceClient As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtCREC As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents pnlProxyFtp As Panel
    Friend WithEvents chkProxyUseFtp As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents grpProxyFtp As GroupBox

#Region " -----  Declaration des variables privees -----"

    ' resources

    ' Gestion de la licence
    '
    Private bNewBornes As Boolean
    ''' <summary>
    ''' Both counts are Integer fields that stay 0 until code assigns them, so any read before that
    ''' sees zero for each kind.
    ''' </summary>
    Private iNbBorneSelf As Integer
    Private iNbBorneReserv As Integer

#End Region

End Class
