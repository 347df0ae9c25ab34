' Defines the designer-managed half of the main form. It holds the component container that
' Dispose releases, three child forms created together with the main form, and toolbar and label
' controls wired for events. Its private state covers the current passage, the time of the last
' BFM (starting at DateTime.MinValue), whether a formula is present, the JSON configuration and a
' resource manager for anomaly texts. The constructor builds the designer controls before anything
' else touches them.
Imports System.Net.Mail
Imports System.ComponentModel
Imports System.IO
Imports LitJson
Imports VELRELIA.Data
Imports VELRELIA.Forms
Imports VELRELIA.Message
Imports VELRELIA.Conversion
Imports VELRELIA.Main.Formule
Imports VELRELIA.Main.Ticket
Imports VELRELIA.Main.AutoComplete.Client
Imports VELRELIA.Main.TypeUtilisateur
Imports VELRELIA.Main.Signature
Imports VELRELIA.Constantes.Controle
Imports VELRELIA.Constantes.Erreur
Imports VELRELIA.Constantes
Imports VELRELIA.Main.Maintenance
Imports VELRELIA.Main.Passage
Imports VELRELIA.Main.Encaissement

Imports VELRELIA.Main.AnomaliePassage


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on explicit disposal, when disposing is True, and only if
        ' the designer created a container.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Always runs, so the base form's own resources are freed even when there was no
        ' container.
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Field initializers run when frmMain is constructed, before the body of New, so these three
    ''' forms already exist as soon as the main form does.
    ''' </summary>
    Friend WithEvents fListeRecherche As New frmListeRecherche()
    Friend WithEvents fPasseClavier As New VELRELIA.Forms.frmPasseClavier()
    Friend WithEvents fMaintenance As New VELRELIA.Forms.frmMaintenance()
    ''' <summary>
    ''' Fields without New stay Nothing until the designer setup assigns them.
    ''' </summary>
    Friend WithEvents ctrlEdition As TS_Edition
    Friend WithEvents ctrlAide As TS_Aide
    Friend WithEvents ctrlEncaiss As TS_Encaiss
    Friend WithEvents ctrlListePassage As TS_ListePassage
    Friend WithEvents imgLockEncaiss As System.Windows.Forms.PictureBox
    Friend WithEvents pnlPtFidelite As System.Windows.Forms.Panel
    Friend WithEvents lblPtFidelite As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label

    '---------------------------------------------------------------------------------------
    ' Variables contenant le passage en cours sur l'écran principal
    '---------------------------------------------------------------------------------------
    Private LastPassage As Object
    '---------------------------------------------------------------------------------------
    ' Variables contenant la date et heure du dernier BFM
    '---------------------------------------------------------------------------------------
    Private dtLastBFM As DateTime = DateTime.MinValue
    '---------------------------------------------------------------------------------------
    ' Variables déclarant la présence d'une formule
    '---------------------------------------------------------------------------------------
    Private startFormule As Boolean = False
    '---------------------------------------------------------------------------------------
    ' Object pour le traitement de la configuration
    '---------------------------------------------------------------------------------------
    Private configCafet As JsonData

    ''' <summary>
    ''' Looks up the "VELRELIA.Ressources.Anomalie" base name in the assembly that contains the
    ''' Ressources type.
    ''' </summary>
    Private rmAnomalie As New Resources.ResourceManager("VELRELIA.Ressources.Anomalie", GetType(VELRELIA.Ressources.Ressources).Assembly)

    ''' <summary>
    ''' InitializeComponent must run first so every designer control exists before other code uses
    ''' it.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
