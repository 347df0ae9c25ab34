' Holds the per-instance state that the other parts of the partial frmHote form share: resource
' managers for messages and labels, helper instances for conversion and dates, identifiers that
' start at -1, column numbers and amounts that start at 0, and Boolean flags used around grid
' handling. The two methods here are the constructor, which builds the designer controls, and
' Dispose, which releases the designer's component container and then hands off to FormTS. Other
' parts of the class read and write these fields, so their starting values are what those parts
' see until they assign them.
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinStatusBar
Imports Infragistics.Win.Misc
Imports Infragistics.Win
Imports VELRELIA.Ressources.Ressources
Imports VELRELIA.Environnement.Environnement
Imports VELRELIA.Forms

Imports System.Data.SqlTypes
Imports System.ComponentModel

Partial Public Class frmHote
    Inherits FormTS

#Region "Déclaration des variables..."

#Region "...des ressources"
    ''' <summary>
    ''' Each ResourceManager looks up the resource set whose dotted base name it is given, inside
    ''' the assembly that contains the Ressources type. All seven managers declared here therefore
    ''' read from that same assembly and differ only in which set they target.
    ''' </summary>
    Private rmMsgGlobal As New System.Resources.ResourceManager("VELRELIA.Ressources.Message_Global", GetType(Ressources).Assembly)
    Private rmMessageGlobal As New System.Resources.ResourceManager("VELRELIA.Ressources.Message_TSGlobal", GetType(Ressources).Assembly)
    Private rmLibelleGlobal As New System.Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSGlobal", GetType(Ressources).Assembly)

    Private rmTypeHote As New System.Resources.ResourceManager("VELRELIA.Ressources.TypeHote", GetType(Ressources).Assembly)
    Private rmMode As New System.Resources.ResourceManager("VELRELIA.Ressources.Mode", GetType(Ressources).Assembly)
    Private rmMessage As New System.Resources.ResourceManager("VELRELIA.Ressources.Message_ELRETRA", GetType(Ressources).Assembly)
    Private rmLibelle As New System.Resources.ResourceManager("VELRELIA.Ressources.Libelle_ELRETRA", GetType(Ressources).Assembly)
#End Region

    Private idEditionTexte As Integer = 0

#Region "...des classes"
    ''' <summary>
    ''' These fields are named Convert and DateTime, so inside this class an unqualified Convert or
    ''' DateTime resolves to these VELRELIA helper instances and not to System.Convert or
    ''' System.DateTime.
    ''' </summary>
    Private Convert As VELRELIA.Conversion.Convert = New Conversion.Convert
    Private DateTime As VELRELIA.DateTime.DateTime = New DateTime.DateTime
#End Region

#Region "Du paramètre BlocageCreanceId"
    ''' <summary>
    ''' -1 serves as the unset value for identifiers, unlike the 0 used for column numbers and
    ''' amounts, so any test for an assigned identifier must compare against -1.
    ''' </summary>
    Private BlocageCreanceId As Integer = -1
#End Region

#Region "Du paramètre ForfaitCreance_Id"
    Private ForfaitCreance_Id As Integer = -1
#End Region

#Region "Du montant de forfait pour 1 jour"
    ''' <summary>
    ''' The daily amounts are Double and start at zero until another part of the class assigns them.
    ''' </summary>
    Private MntForfait1JourRO As Double = 0
#End Region

#Region "Du montant de la bourse pour 1 jour"
    Private MntBoursePeriode1Jour As Double = 0
#End Region

#Region "Des numéro de colonne de la version MCD par bloc"
    ''' <summary>
    ''' Every column-number field starts at 0, which is itself a usable index, so a field that is
    ''' never assigned refers to the first column instead of raising an error.
    ''' </summary>
    Private txtMntForfait_Num As Integer = 0
    Private txtMontantCreance_Num As Integer = 0


    Private txtTotalForfait_Num As Integer = 0
    Private txtTotalRemiseOrdre_Num As Integer = 0

    Private txtSubventionTauxZ_Num As Integer = 0
    Private txtSubventionTauxZMnt_Num As Integer = 0

    Private txtTotalBourse_Num As Integer = 0
    Private txtTotalBourseSepare_Num As Integer = 0
    Private txtBourseMontant_Num As Integer = 0

    Private txtSubventionTauxA_Num As Integer = 0
    Private txtSubventionTauxAMnt_Num As Integer = 0
    Private txtSubventionTauxB_Num As Integer = 0
    Private txtSubventionTauxBMnt_Num As Integer = 0
    Private txtTotalSubventionAvantRP_Num As Integer = 0

    Private txtMontantRemiseVariable_Num As Integer = 0
    Private txtTotalRemiseVariable_Num As Integer = 0

    Private txtSubventionTauxC_Num As Integer = 0
    Private txtSubventionTauxCMnt_Num As Integer = 0
    Private txtSubventionTauxD_Num As Integer = 0
    Private txtSubventionTauxDMnt_Num As Integer = 0
    Private txtTotalSubventionApresRP_Num As Integer = 0

    Private txtTotalSubventionSepare_Num As Integer = 0

    Private txtRappelForfait_Num As Integer = 0
    Private txtRappelRemiseOrdre_Num As Integer = 0
    Private txtRappelRemiseVariable_Num As Integer = 0
    Private txtRappelBourse_Num As Integer = 0

    Private MntRappelConstatation As Integer = 0

    Private MntRappelBourseEtSubventions As Integer = 0

    Private txtTotalRappel_Num As Integer = 0

    Private txtTotalReaffectations_Num As Integer = 0
    Private txtTotalTransfert_Num As Integer = 0

    Private txtTotalEncaissement_Num As Integer = 0
    Private txtTotalPrelevement_Num As Integer = 0
    Private txtTotalRemboursement_Num As Integer = 0

    Private txtTotalPaiementSepareJournal_Num As Integer = 0
    Private txtTotalPrelevementAttenteValidation_Num As Integer = 0

    Private txtTotalRemboursementAttenteValidation_Num As Integer = 0
    Private txtTotalPaiementSepareJournalAttenteValidation_Num As Integer = 0

    Private txtTotalEncaissementAttenteKiosk_Num As Integer = 0

    Private txtTotalPrelevementAttenteKiosk_Num As Integer = 0
#End Region

#Region "Du solde de la période"
    ''' <summary>
    ''' These running values are Integer, so any fractional amount stored in them is rounded by
    ''' Visual Basic's implicit conversion.
    ''' </summary>
    Private tempSoldePeriode As Integer = 0
#End Region

#Region "Du solde Global - Autres créances"
    Private MntSoldeGlobalAutresCreances As Integer = 0
#End Region

#Region "TypeAdherent_Id"
    ''' <summary>
    ''' The TypeAdherent identifiers start at -1, while the Source and Compte values below start at
    ''' 0, so each group needs its own sentinel when checking whether it has been set.
    ''' </summary>
    Private TA_Bourse As Integer = -1
    Private TA_RappelsEncaiss As Integer = -1
    Private TA_SubvTauxZ As Integer = -1
    Private TA_SubvTauxA As Integer = -1
    Private TA_SubvTauxB As Integer = -1
    Private TA_SubvTauxC As Integer = -1
    Private TA_SubvTauxD As Integer = -1
#End Region

#Region "Source"
    Private Source_SubvTauxZ As Integer = 0
    Private Source_SubvTauxA As Integer = 0
    Private Source_SubvTauxB As Integer = 0
    Private Source_SubvTauxC As Integer = 0
    Private Source_SubvTauxD As Integer = 0
#End Region

#Region "Compte"
    Private Compte_SubvTauxZ As Integer = 0
    Private Compte_SubvTauxA As Integer = 0
    Private Compte_SubvTauxB As Integer = 0
    Private Compte_SubvTauxC As Integer = 0
    Private Compte_SubvTauxD As Integer = 0
#End Region

    ''' <summary>
    ''' The form starts in the Creat value of ControlsLook.ModeEdit until another part of the class
    ''' changes it.
    ''' </summary>
    Private HoteModeEdit As ControlsLook.ModeEdit = ControlsLook.ModeEdit.Creat

    Private NePasEnchainerLesActualiser As Boolean = False

    Private bModeDebug As Boolean = False

#Region "Numéro de l'onglet qui comporte l'édition"
    Private iNumEdition As Integer = 0
#End Region

#Region "Hashtable de l'ancienne valeur d'une cellule saisie par l'utilisateur et modifiée"
    ''' <summary>
    ''' The Hashtable stores keys and values as Object, so values read back from it need a cast to
    ''' their cell type.
    ''' </summary>
    Private htOldValue As New Hashtable
#End Region

    Private NbOngletQualite As Integer = 1

#Region "Concernant frmRemiseOrdre"

#Region "Déclaration des variables"
    ''' <summary>
    ''' These grid flags all start False when the form is constructed.
    ''' </summary>
    Private grdRemiseOrdre_AfterCellUpdate_EnCours As Boolean = False
    Private grdRemiseOrdre_LigneSupprimee As Boolean = False
#End Region

#End Region
#Region "Concernant frmSubvention"

#Region "Déclaration des variables"
    Private bJusteApresInsertSubventionMotif As Boolean = False

    Private grdSubvention_ModificationEnCours As Boolean = False
    Private grdSubvention_LigneSupprimee As Boolean = False
#End Region

#End Region

#Region "Concernant frmRappelSubvention"

#Region "Déclaration des variables"

    Private grdRappelSubvention_ModificationEnCours As Boolean = False
    Private grdRappelSubvention_LigneSupprimee As Boolean = False
#End Region

#End Region

#Region "Concernant frmOptionEdition."

#Region "Indicateur de modification de la grille des options."
    ' True, si une ligne a été insérée, mise à jour ou supprimée, sinon à false.
    Private bModifOptEdition As Boolean = False
#End Region

#End Region

#End Region

#Region " Code généré par le Concepteur Windows Form "

    ''' <summary>
    ''' Field initializers run before InitializeComponent, so the resource managers and helpers
    ''' already exist when the designer code builds the controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Requis par le Concepteur Windows Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only when disposing is True. The components container
        ' can be Nothing when the designer created none, which is why it is checked first.
        ' MyBase.Dispose runs in both cases, so the FormTS and Form cleanup always happens.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#End Region

End Class
