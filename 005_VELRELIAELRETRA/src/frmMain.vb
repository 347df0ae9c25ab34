' Declares the main window as a Windows Forms form built around an Infragistics toolbar manager,
' whose toolbars dock in four edge areas, plus a status bar, a timer and a progress bar. Private
' fields give the form one reference for each work window it can host, grouped by the library
' namespace that defines it. Dispose first releases the designer component container and then
' hands over to the base form.
Imports VELRELIA.TSEtiquette
Imports VELRELIA.Config
Imports System.Drawing
Imports VELRELIA.TSCompta
Imports VELRELIA.TSGlobal
Imports VELRELIA.Etiquettes
Imports VELRELIA.TSAnnexe
Imports VELRELIA.ControlsLook, VELRELIA.Environnement, VELRELIA.Validation, VELRELIA.Data, VELRELIA.Data.DataClass, VELRELIA.EntityInfo, VELRELIA.Message, VELRELIA.Ressources

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer générated code "

    ''' <summary>
    ''' Dispose checks this for Nothing before releasing it, so it may stay unset.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods declared with a Handles clause receive this manager's tool events.
    ''' </summary>
    Friend WithEvents MenuELRETRA As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    ''' <summary>
    ''' The four dock areas hold toolbars of MenuELRETRA docked on each edge of the form.
    ''' </summary>
    Friend WithEvents _frmMain_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmMain_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmMain_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmMain_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents StatusBar As Infragistics.Win.UltraWinStatusBar.UltraStatusBar
    ''' <summary>
    ''' Declared WithEvents so its Tick event can be handled through a Handles clause.
    ''' </summary>
    Friend WithEvents Timer As System.Windows.Forms.Timer
    Private _ProgressBar As VELRELIA.ControlsLook.TS_StatusProgressBar
    Private SizeMax As System.Drawing.Size
    Private FormActive As Object
    Private rmMessage As System.Resources.ResourceManager
    ''' <summary>
    ''' Until assigned, this holds Date.MinValue, the default for a Date field.
    ''' </summary>
    Private dtLastUse As Date
    'Form Work
    Private fHoteEleve As frmHote
    Private fHoteStagiaire As frmHote
    Private fHoteCommensal As frmHote
    Private fDivision As TSGlobal.frmDivision
    Private fGroupe As TSGlobal.frmGroupe
    Private fListeBlocage As frmListeBlocage
    Private fListDoublon As TSGlobal.frmListeDoublon
    Private fHoteListeSupprime As TSGlobal.frmHoteListeSupprime
    Private fHoteListeCache As TSGlobal.frmHoteListeCache
    Private fListeModif As TSGlobal.frmListeModif
    Private fPanier As TSGlobal.frmPanier
    Private fOpposition As TSGlobal.frmOpposition
    Private fCarteRemplace As TSGlobal.frmCarteRemplace
    ''' <summary>
    ''' TSCompta also defines a frmHoteEdit (see fHoteEditCompta), and both namespaces are imported,
    ''' so the qualified name is needed to avoid ambiguity.
    ''' </summary>
    Private fHoteEditGlobal As TSGlobal.frmHoteEdit
    'fin Form Work
    'Form Work compta
    Private fBE As TSCompta.frmBE
    Private fFQE As TSCompta.frmFQE
    Private fBalance As TSCompta.frmBalance
    Private fJournal As TSCompta.frmJournal
    Private fHoteEditCompta As TSCompta.frmHoteEdit
    'fIn Form Work

    'Form Work Etiquette
    Private fEtiquette As TSEtiquette.frmEtiquette
    'fIn Form Work

    Private fEdition As frmEdition
    Private fELRETRA As frmELRETRA
    Private fSaisieMultiple As frmSaisieMultiple
    Private fCalculDebutPeriode As frmCalculDebutPeriode
    Private fSupprConstatation As frmSupprConstatation
    Private fReaffect As frmReaffect
    Private fEncaiss As TSCompta.frmEncaiss
    Private fKiosk As TSCompta.frmKiosk
    Private fTransfertSolde As TSCompta.frmTransfertSolde
    Private fRemboursement As frmRemboursement
    Private fPrelevement As TSCompta.frmPrelevement
    Private fPaiementSepare As frmPaiementSepare
    Private fSubventionVar As frmSubventionVar
    Private fCloture As frmClotureElretra
    Private fNote As TSAnnexe.frmNote
    Private fForfait As frmForfait
    Private fBourse As TSCompta.frmBourse
    Private fSubvention As frmSubvention
    Private fMotifRO As frmMotifRO
    Private fStatELRETRA As frmStatELRETRA
    Private fBanque As TSCompta.frmBanque
    Private fCompte As TSCompta.frmCompte
    Private fEtab As TSGlobal.frmEtab
    Private fVacances As TSAnnexe.frmVacances
    Private fPeriode As frmPeriode
    Private fEventSoft As TSAnnexe.frmEventSoft

    ''' <summary>
    ''' The attribute makes the debugger step over this method when Just My Code is on.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' True only for an explicit Dispose call, so the managed container is not touched during
        ' finalization.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Runs in both cases so the base form releases its own resources.
        MyBase.Dispose(disposing)
    End Sub

#End Region

End Class
