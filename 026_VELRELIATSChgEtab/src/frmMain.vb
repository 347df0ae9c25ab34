' Holds the designer half of a popup form built on PopupTS. The constructor builds the controls,
' and Dispose releases them along with the component container. The controls are a grid with a
' filter, source and destination establishment combo boxes, option and display check boxes, and
' view, execute and print buttons. Two resource managers supply message and label text, and four
' groups of integer counters keep per-category tallies for the source and destination.
Option Strict On
Option Explicit On
Imports System.Data.SqlClient
Imports VELRELIA.Affichage
Imports VELRELIA.Database
Imports VELRELIA.DataClass
Imports VELRELIA.[Global]
Imports VELRELIA.Ressources

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
	Inherits VELRELIA.Forms.PopupTS

    '------------------------------------------------
    ' 2014-10-13 : Modif TS pour affichage des lignes doublons (Code etab initiale / final / Nom / Prénom / N° élève et date naissance
    ' 2014-11-14 : Modif pour Espace Numérique
    '------------------------------------------------

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' InitializeComponent creates every WithEvents control, so none of them can be used before
    ''' this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base Dispose still runs if disposing the container throws.
        Try
            ' When disposing is False the call comes from finalization, so the managed container
            ' is left alone.
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring these WithEvents lets handlers attach through Handles clauses. Each field stays
    ''' Nothing until InitializeComponent assigns it.
    ''' </summary>
    Friend WithEvents grdHote As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' The source and destination selectors use the same combo type, so both show the same kind of
    ''' establishment list.
    ''' </summary>
    Friend WithEvents cboEtabSource As VELRELIA.ControlsLook.TS_ComboEtab
    Friend WithEvents lblEtabSource As System.Windows.Forms.Label
    Friend WithEvents cboEtabDest As VELRELIA.ControlsLook.TS_ComboEtab
    Friend WithEvents lblEtabDest As System.Windows.Forms.Label
    Friend WithEvents grpSelection As System.Windows.Forms.GroupBox
    Friend WithEvents cmdVisualiser As VELRELIA.ControlsLook.TS_BoutonAppliquer
    Friend WithEvents cmdExecuter As VELRELIA.ControlsLook.TS_BoutonExecuter
    ''' <summary>
    ''' These check boxes are independent options, and any combination of them can be ticked.
    ''' </summary>
    Friend WithEvents chkSoldeSelf As System.Windows.Forms.CheckBox
    Friend WithEvents chkCarte As System.Windows.Forms.CheckBox
    Friend WithEvents chkIdentite As System.Windows.Forms.CheckBox
    Friend WithEvents chkRib As System.Windows.Forms.CheckBox
    Friend WithEvents chkResponsables As System.Windows.Forms.CheckBox
    Friend WithEvents chkEspaceNum As System.Windows.Forms.CheckBox
    Friend WithEvents chkSoldeAcces As System.Windows.Forms.CheckBox
    Friend WithEvents chkSoldeCafeteria As System.Windows.Forms.CheckBox
    Friend WithEvents chkSoldePhotocopie As System.Windows.Forms.CheckBox
    Friend WithEvents filterHote As VELRELIA.ControlsActif.TS_Filtrer
    ''' <summary>
    ''' These three display toggles each pair with one of the print buttons declared just below.
    ''' </summary>
    Friend WithEvents chkAfficherDoublons As System.Windows.Forms.CheckBox
    Friend WithEvents chkAfficherDejaTransferes As System.Windows.Forms.CheckBox
    Friend WithEvents chkAfficherJamaisTransferes As System.Windows.Forms.CheckBox
    Friend WithEvents cmdPrintDoublons As System.Windows.Forms.Button
    Friend WithEvents cmdPrintJamaisTransferes As System.Windows.Forms.Button
    Friend WithEvents cmdPrintDejaTransferes As System.Windows.Forms.Button
    Friend WithEvents cmdImprimer As VELRELIA.ControlsLook.TS_BoutonPrint

    ''' <summary>
    ''' Both managers look up their base names in the assembly that contains Ressources.Ressources.
    ''' The lookup is lazy, so a wrong base name only fails when a string is requested.
    ''' </summary>
    Private rmMessage As System.Resources.ResourceManager = New Resources.ResourceManager("VELRELIA.Ressources.Message_TSChgEtab", GetType(Ressources.Ressources).Assembly)
    Private rmLibelle As System.Resources.ResourceManager = New Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSChgEtab", GetType(Ressources.Ressources).Assembly)

    ''' <summary>
    ''' Starts False, so any behaviour tied to this flag is off until code sets it.
    ''' </summary>
    Private bEspaceNum As Boolean = False

#End Region

    ''' <summary>
    ''' Each group has one Elv, Com and Stg counter for the source and the same three for the
    ''' destination. The four groups make 24 integers, all starting at zero.
    ''' </summary>
    Private Cpt_Self_Elv_Source As Integer = 0
    Private Cpt_Self_Com_Source As Integer = 0
    Private Cpt_Self_Stg_Source As Integer = 0
    Private Cpt_Self_Elv_Dest As Integer = 0
    Private Cpt_Self_Com_Dest As Integer = 0
    Private Cpt_Self_Stg_Dest As Integer = 0

    Private Cpt_Photocopie_Elv_Source As Integer = 0
    Private Cpt_Photocopie_Com_Source As Integer = 0
    Private Cpt_Photocopie_Stg_Source As Integer = 0
    Private Cpt_Photocopie_Elv_Dest As Integer = 0
    Private Cpt_Photocopie_Com_Dest As Integer = 0
    Private Cpt_Photocopie_Stg_Dest As Integer = 0

    Private Cpt_Cafeteria_Elv_Source As Integer = 0
    Private Cpt_Cafeteria_Com_Source As Integer = 0
    Private Cpt_Cafeteria_Stg_Source As Integer = 0
    Private Cpt_Cafeteria_Elv_Dest As Integer = 0
    Private Cpt_Cafeteria_Com_Dest As Integer = 0
    Private Cpt_Cafeteria_Stg_Dest As Integer = 0


    ''' <summary>
    ''' The Acces group follows the same six-counter layout as the Self, Photocopie and Cafeteria
    ''' groups.
    ''' </summary>
    Private Cpt_Acces_Elv_Source As Integer = 0
    Private Cpt_Acces_Com_Source As Integer = 0
    Private Cpt_Acces_Stg_Source As Integer = 0
    Private Cpt_Acces_Elv_Dest As Integer = 0
    Private Cpt_Acces_Com_Dest As Integer = 0
    Private Cpt_Acces_Stg_Dest As Integer = 0
End Class
