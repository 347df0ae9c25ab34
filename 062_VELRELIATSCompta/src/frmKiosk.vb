' Declares the controls of a form that inherits FormTS (group boxes, period selectors, checkboxes,
' combo boxes, grids, buttons and text editors), two constant flag strings, and the disposal
' override. Each control sits in a WithEvents field, so event handlers can attach through Handles
' clauses. The components container is released when the form is disposed.
Imports System.Data.SqlClient
Imports VELRELIA.Affichage
Imports VELRELIA.Database
Imports VELRELIA.Validation
Imports VELRELIA.ControlsLook
Imports VELRELIA.Edition
Imports VELRELIA.Ressources
Imports VELRELIA.Forms
Imports VELRELIA.Graphisme
Imports VELRELIA.DateTime
Imports VELRELIA.Config
Imports VELRELIA.Passe
Imports VELRELIA.Conversion
Imports VELRELIA.DriverPIC
Imports VELRELIA.ClientWinSock
Imports VELRELIA.Environnement
Imports Infragistics.Win.UltraWinGrid

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmKiosk
    Inherits VELRELIA.Forms.FormTS

    ''' <summary>
    ''' Holds non-control components created with the form; disposing it disposes everything added
    ''' to it, and it may be Nothing, hence the check in Dispose.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend makes these controls reachable from any code in the assembly, and WithEvents
    ''' re-attaches Handles-clause handlers whenever a field is reassigned.
    ''' </summary>
    Friend WithEvents grpTransactionPeriode As System.Windows.Forms.GroupBox
    Friend WithEvents tsPeriodeTransaction As VELRELIA.ControlsLook.TS_Periode
    Friend WithEvents grpTransactionTypeEncaissement As System.Windows.Forms.GroupBox
    Friend WithEvents chkTypeEncaiss As System.Windows.Forms.CheckBox
    Friend WithEvents chkTypeCJ As System.Windows.Forms.CheckBox
    Friend WithEvents chkTypeELRETRA As System.Windows.Forms.CheckBox
    Friend WithEvents cmdTransactionAppliquer As VELRELIA.ControlsLook.TS_BoutonAppliquer
    Friend WithEvents cmdPurger As Infragistics.Win.Misc.UltraButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cboBorne As System.Windows.Forms.ComboBox
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents grdMonnayeur As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cmdActualiser As Infragistics.Win.Misc.UltraButton
    Friend WithEvents grdMonnayeurCaisse As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents dtPeriodeCaisse As VELRELIA.ControlsLook.TS_Periode
    Friend WithEvents TS_Periode1 As VELRELIA.ControlsLook.TS_Periode
    Friend WithEvents txtTotalEspece As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTitreTotalMouvementCredit As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cboMonnayeurBorne As System.Windows.Forms.ComboBox
    Friend WithEvents txtTotalARendre As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtChequesAValiderRefresh As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label

    ''' <summary>
    ''' Two fixed strings, one made only of 1 characters and one made only of 0 characters, declared
    ''' as constants so their values are set at compile time.
    ''' </summary>
    Private Const C_TOUT As String = "111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111"
    Private Const C_AUCUN As String = "000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000"

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is False when called from the finalizer, where managed objects must not be
        ' touched, so the container is disposed only on an explicit Dispose call.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base FormTS disposal runs last, after the owned components, and runs whether or not
        ' disposing is True.
        MyBase.Dispose(disposing)
    End Sub

End Class
