' Declares part of frmMain with its form-level state: resource managers for messages and labels,
' the startup directory, a delegate bound to ChargeTabPage, an unsignaled wait event and several
' Boolean flags that start False. The constructor builds the designer controls, and Dispose
' releases the designer's component container before the base form cleans up.
Imports System

Imports System.Diagnostics
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinTabControl
Imports EVROTEC.Objets.Message
Imports EVROTEC.Objets.Repere
Imports VELRELIA.Global
Imports VELRELIA.Ressources.Ressources
Imports VELRELIA.Environnement.Environnement
Imports VELRELIA.Graphisme.Affichage
Imports VELRELIA.Conversion.Conversion
Imports VELRELIA.Validation.Validation
Imports VELRELIA.Passe.Passe
Imports VELRELIA.Web.Web
Imports VELRELIA.Options.Options
Imports VELRELIA.IO.IO

Imports System.Threading
Imports VELRELIA.DriverCapteur.DriverCapteur
Imports VELRELIA.DriverCapteur.Walsin
Imports System.Runtime.InteropServices
Imports System.Reflection
Imports EVROTEC.Configuration

Imports VELRELIA.Variables.Variables


Imports System.Drawing
Imports VELRELIA.GridPIC
Imports EVROTEC.TronconCable
Imports EVROTEC.g_Commun
Imports EVROTEC.CyclePasse
Imports EVROTEC.Objets.DBPasse
Imports EVROTEC.Cycle
Imports EVROTEC.ComportementRelais

Imports ControlsLook.Global
Imports EVROTEC.Automate
Imports VELRELIA.OPM.OPM

Imports EVROTEC.Utilisateur
Imports VELRELIA.PARSEC.wrapper_parser

Imports System.ComponentModel
Imports System.Drawing.Printing

Partial Public Class frmMain
    Inherits Form

#Region "Variables Globales"

    ''' <summary>
    ''' Resources are looked up by base name inside the assembly that defines
    ''' VELRELIA.Ressources.Ressources, so this name must match a resource embedded there.
    ''' </summary>
    Dim rmMessage As New System.Resources.ResourceManager("VELRELIA.Ressources.Message_EVROTEC", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Dim rmLibelle As New System.Resources.ResourceManager("VELRELIA.Ressources.Libelle_EVROTEC", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private AppDir As String = Application.StartupPath
    ''' <summary>
    ''' MethodInvoker is a parameterless Sub delegate, so ChargeTabPage must take no arguments.
    ''' </summary>
    Private ChargementDelegate As System.Windows.Forms.MethodInvoker = AddressOf ChargeTabPage
    ''' <summary>
    ''' Created with False (unsignaled), so any WaitOne on it blocks until Set is called.
    ''' </summary>
    Private ChargementDone As System.Threading.ManualResetEvent = New System.Threading.ManualResetEvent(False)
    Dim sFichierEVROTEC As String = "EVROTEC"

    Private _MultiEVROTEC As Boolean = False

    Private _FormLoad As Boolean = False
    Private iNbHandles As Integer = 0
    Private bGrdSelf_SimulationBorne_CellChange_EnCours As Boolean = False
    Private bModeAPLONCheckedChanged_EnCours As Boolean = False

#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose, not from the finalizer, and
        ' only if the designer created a container.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs in both cases so the base Form always frees its own resources.
        MyBase.Dispose(disposing)
    End Sub

End Class
