Option Strict Off
Option Explicit On

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinTabControl
Imports VELRELIA.Forms
Imports VELRELIA.Edition
Imports VELRELIA.Global
Imports VELRELIA.ELRETRA.BDD
Imports VELRELIA.ELRETRA.Import_ELRETRA
Imports TSGlobal.Constantes
Imports TSGlobal.Fonctions
Imports TSGlobal.Variables
Imports TSGlobal.WinMain.Variables
Imports ELRETRA_Edition = VELRELIA.Edition.ELRETRA

Partial Public Class frmELRETRA
    Inherits FormTS

    '------Menu Principal

    '----Editions

#Region "Delegate"

    ''' <summary>
    ''' The delegate takes no arguments and returns nothing.
    ''' </summary>
    Public Delegate Sub SelectListeDuplicataCallback()

#End Region

#Region "Méthodes"

    ''' <summary>
    ''' Tab keys such as "Historique", "Editions" and "Configuration" are looked up by string, so
    ''' renaming a tab key means updating every lookup in this class.
    ''' </summary>
    Public Sub AfficheHisto()
        'Focus sur l'historique
        tabELRETRA.SelectedTab = tabELRETRA.Tabs("Historique")
    End Sub

    ''' <summary>
    ''' The outer Editions tab is always selected first, whatever document is requested.
    ''' </summary>
    Public Sub AfficheEdit(Optional ByVal EditionChoisie As ELRETRA_Edition = 0)
        'Focus sur les editions
        tabELRETRA.SelectedTab = tabELRETRA.Tabs("Editions")

        ' The menu names a category of editions: its tab is selected. Any other value leaves the
        ' category tab as it was.
        Select Case EditionChoisie
            Case ELRETRA_Edition.EditionConstat
                tabEdition.SelectedTab = tabEdition.Tabs("Constat")
            Case ELRETRA_Edition.EditionAvis
                tabEdition.SelectedTab = tabEdition.Tabs("Avis")
            Case ELRETRA_Edition.EditionBourse
                tabEdition.SelectedTab = tabEdition.Tabs("BourSubvRap")
            Case ELRETRA_Edition.EditionGestionnaireFin
                tabEdition.SelectedTab = tabEdition.Tabs("GestionFinance")
            Case ELRETRA_Edition.EditionContentieux
                tabEdition.SelectedTab = tabEdition.Tabs("Contentieux")
        End Select

    End Sub

    ''' <summary>
    ''' This only switches to Configuration and leaves whichever sub-tab was last selected.
    ''' </summary>
    Public Sub AfficheConfig()
        tabELRETRA.SelectedTab = tabELRETRA.Tabs("Configuration")
    End Sub

    Public Sub AfficheConfigGlobal()
        'Sélectionne le tab de configuration
        tabELRETRA.SelectedTab = tabELRETRA.Tabs("Configuration")

        ' The outer Configuration tab is selected first, so the inner tab change happens on the
        ' visible page.
        tabConfiguration.SelectedTab = tabConfiguration.Tabs("Global")
    End Sub

    Public Sub AfficheConfigEtab()
        'Sélectionne le tab de configuration
        tabELRETRA.SelectedTab = tabELRETRA.Tabs("Configuration")

        tabConfiguration.SelectedTab = tabConfiguration.Tabs("Etab")
    End Sub

    Public Sub AfficheConfigSource_TypeAvance()
        'Sélectionne le tab de configuration
        tabELRETRA.SelectedTab = tabELRETRA.Tabs("Configuration")

        tabConfiguration.SelectedTab = tabConfiguration.Tabs("Source_TypeAvance")
    End Sub

    Public Overrides Sub ChargeFeuille()
        ' The parameterless override always shows the form after loading.
        ChargeFeuille(True)
    End Sub

    Public Overloads Sub ChargeFeuille(ByVal _Affiche As Boolean)

        ' The form stays hidden while the tabs are loaded and reset, and is shown again only when
        ' _Affiche is True. With False, the caller has to make it visible.
        Me.Visible = False

        'Charge le menu principal ELRETRA
        tabELRETRA.Tabs("Historique").Tag = True
        ' Historique is marked and selected before ChargeTabELRETRA runs, so loading starts on the
        ' history tab.
        tabELRETRA.Tabs("Historique").Selected = True
        ChargeTabELRETRA()

        ' ResetTab runs after ChargeTabELRETRA and before the form is shown.
        ResetTab()

        If _Affiche Then
            Me.Visible = True
            Me.Focus()
        End If

    End Sub

#End Region

End Class
