' Declares the designer half of a Windows Forms user control: its constructor, disposal, the
' Infragistics editors, labels and panels it hosts, and the private state and events the rest of
' the partial class works with. The constructor builds every child control through
' InitializeComponent, so those fields are Nothing until it has run. Dispose frees the component
' container only on an explicit dispose, then always defers to the base control. The fields add
' identifiers, mail strings, a resource manager, a hashtable and a converter instance.
#Region " Imports "

Imports VELRELIA.Conversion
Imports VELRELIA.Donnees
Imports VELRELIA.Global.ModuleGlobal
Imports VELRELIA.Structures
Imports VELRELIA.Global
Imports System.Resources
Imports VELRELIA.Ressources

#End Region

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class TS_HoteIdentite
    Inherits System.Windows.Forms.UserControl

#Region " Initializations and props "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' When disposing is False the call comes from finalization, and other managed objects must
        ' not be touched then.
        If disposing Then
            ' components stays Nothing unless the designer code created a container, so the check
            ' avoids a null reference.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Runs on both paths so the base control still releases its handle and child controls.
        MyBase.Dispose(disposing)
    End Sub

    ' Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers in other parts of the partial class attach through Handles clauses.
    ''' </summary>
    Friend WithEvents pnlGeneralInfo As System.Windows.Forms.Panel
    Friend WithEvents chkRedoublant As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkCasParticulier As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraCheckEditor6 As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraCheckEditor5 As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents txtGsm As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents dtDateSortie As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents lblTitreDateSortie As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGsm As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreMail1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtWeb As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTitreWeb As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtMail1 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents xgrpMemento As Infragistics.Win.Misc.UltraExpandableGroupBox
    Friend WithEvents pnlMemento As Infragistics.Win.Misc.UltraExpandableGroupBoxPanel
    Friend WithEvents UltraPictureBox13 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents txtMemo1 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtImmatriculation As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTitreImmatriculation As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreMemo1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreMemo2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtMemo2 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTitrePwd As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtPwd As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents ToolTip As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lnkPermuteResponsable As System.Windows.Forms.LinkLabel
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreIne As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtIne As Infragistics.Win.UltraWinEditors.UltraTextEditor
#End Region

#Region " Members "

    ''' <summary>
    ''' Starts at -1, while _HoteInfos_Id and _HoteMemo_Id default to 0.
    ''' </summary>
    Private _Hote_Id As Integer = -1
    Private _HoteInfos_Id As Integer
    Private _HoteMemo_Id As Integer
    Private _Hote_EleCom As TypeHote
    ''' <summary>
    ''' The three mail strings start as "" rather than Nothing, so string calls on them before
    ''' assignment do not throw.
    ''' </summary>
    Private _HoteInfos_Mail1 As String = ""
    Private _HoteInfos_Mail2 As String = ""
    Private _HoteInfos_Mail2_Bis As String = ""
    ''' <summary>
    ''' Looks up resources under the base name Message_TSGlobal in the assembly that contains the
    ''' Ressources type, using the current UI culture.
    ''' </summary>
    Private rmMessage As New ResourceManager("VELRELIA.Ressources.Message_TSGlobal", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private htOldValue As New Hashtable
    ''' <summary>
    ''' Inside this class the unqualified name Convert refers to this instance rather than
    ''' System.Convert.
    ''' </summary>
    Private Convert As New VELRELIA.Conversion.Convert

    ''' <summary>
    ''' Each event uses a named delegate type, so handlers must match that delegate's signature.
    ''' </summary>
    Public Event HotePhotoImage As HotePhotoImageEventHandler
    Public Event InitCartePassIdentite As InitCartePassIdentiteEventHandler
    Public Event CheckCartePassIdentite As CheckCartePassIdentiteEventHandler
#End Region

End Class
