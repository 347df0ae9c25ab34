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
    Public Sub AfficheEdit(Optional ByVal EditionChoisie As ELRETRA_Edition = ELRETRA_Edition.Aucune)
        'Focus sur les editions
        tabELRETRA.SelectedTab = tabELRETRA.Tabs("Editions")

        ' The default Aucune matches no case, so the Editions tab is shown with its category tab
        ' and options left as they were. Any enum value not listed here behaves the same way.
        Select Case EditionChoisie
            '------Constat
            Case ELRETRA_Edition.Constat_Lettre_Envoi
                ' The category tab is selected before its option set is set, so the preselected
                ' document is on the visible page.
                tabEdition.SelectedTab = tabEdition.Tabs("Constat")
                ' The option value is the enum member's name as text, so each option item's value
                ' must match the ELRETRA_Edition member name exactly, or no option is selected.
                optEditionConstat.Value = ELRETRA_Edition.Constat_Lettre_Envoi.ToString

            Case ELRETRA_Edition.Constat_Lettre_Non_Envoi
                tabEdition.SelectedTab = tabEdition.Tabs("Constat")
                optEditionConstat.Value = ELRETRA_Edition.Constat_Lettre_Non_Envoi.ToString

            Case ELRETRA_Edition.Constat_BSR_Bail_Emphy
                tabEdition.SelectedTab = tabEdition.Tabs("Constat")
                optEditionConstat.Value = ELRETRA_Edition.Constat_BSR_Bail_Emphy.ToString

            Case ELRETRA_Edition.Constat_Surloyer_Bail
                tabEdition.SelectedTab = tabEdition.Tabs("Constat")
                optEditionConstat.Value = ELRETRA_Edition.Constat_Surloyer_Bail.ToString

            Case ELRETRA_Edition.Constat_BSR_Modif_SurLoyer
                tabEdition.SelectedTab = tabEdition.Tabs("Constat")
                optEditionConstat.Value = ELRETRA_Edition.Constat_BSR_Modif_SurLoyer.ToString

            Case ELRETRA_Edition.Constat_Attestation
                tabEdition.SelectedTab = tabEdition.Tabs("Constat")
                optEditionConstat.Value = ELRETRA_Edition.Constat_Attestation.ToString

            '------Avis
            Case ELRETRA_Edition.Avis_Financier
                tabEdition.SelectedTab = tabEdition.Tabs("Avis")
                optEditionAvis.Value = ELRETRA_Edition.Avis_Financier.ToString

            Case ELRETRA_Edition.Avis_Strategique
                tabEdition.SelectedTab = tabEdition.Tabs("Avis")
                optEditionAvis.Value = ELRETRA_Edition.Avis_Strategique.ToString

            Case ELRETRA_Edition.Avis_Frais_Gestion_Comourbo
                tabEdition.SelectedTab = tabEdition.Tabs("Avis")
                optEditionAvis.Value = ELRETRA_Edition.Avis_Frais_Gestion_Comourbo.ToString

            Case ELRETRA_Edition.Avis_Frais_Gestion
                tabEdition.SelectedTab = tabEdition.Tabs("Avis")
                optEditionAvis.Value = ELRETRA_Edition.Avis_Frais_Gestion.ToString

            Case ELRETRA_Edition.Avis_Frais_Gestion_Visite
                tabEdition.SelectedTab = tabEdition.Tabs("Avis")
                optEditionAvis.Value = ELRETRA_Edition.Avis_Frais_Gestion_Visite.ToString

            '------Bourse subv rap
            Case ELRETRA_Edition.Subv_Financement_Etude_acquis
                tabEdition.SelectedTab = tabEdition.Tabs("BourSubvRap")
                optEditionBourSubvRap.Value = ELRETRA_Edition.Subv_Financement_Etude_acquis.ToString

            Case ELRETRA_Edition.Subv_Financement_Etude_locatif
                tabEdition.SelectedTab = tabEdition.Tabs("BourSubvRap")
                optEditionBourSubvRap.Value = ELRETRA_Edition.Subv_Financement_Etude_locatif.ToString

            Case ELRETRA_Edition.Subv_OS_Logement
                tabEdition.SelectedTab = tabEdition.Tabs("BourSubvRap")
                optEditionBourSubvRap.Value = ELRETRA_Edition.Subv_OS_Logement.ToString

            Case ELRETRA_Edition.Subv_Etat_Presence
                tabEdition.SelectedTab = tabEdition.Tabs("BourSubvRap")
                optEditionBourSubvRap.Value = ELRETRA_Edition.Subv_Etat_Presence.ToString

            Case ELRETRA_Edition.Rap_Etape_1
                tabEdition.SelectedTab = tabEdition.Tabs("BourSubvRap")
                optEditionBourSubvRap.Value = ELRETRA_Edition.Rap_Etape_1.ToString

            '------Gestion et finance
            Case ELRETRA_Edition.GF_Fiche_Evaluation
                tabEdition.SelectedTab = tabEdition.Tabs("GestionFinance")
                optEditionGestionFinance.Value = ELRETRA_Edition.GF_Fiche_Evaluation.ToString

            Case ELRETRA_Edition.GF_Synthese_Information
                tabEdition.SelectedTab = tabEdition.Tabs("GestionFinance")
                optEditionGestionFinance.Value = ELRETRA_Edition.GF_Synthese_Information.ToString

            Case ELRETRA_Edition.GF_Etablissement_Etude_Compico
                tabEdition.SelectedTab = tabEdition.Tabs("GestionFinance")
                optEditionGestionFinance.Value = ELRETRA_Edition.GF_Etablissement_Etude_Compico.ToString

            Case ELRETRA_Edition.GF_Fiche_Financiere
                tabEdition.SelectedTab = tabEdition.Tabs("GestionFinance")
                optEditionGestionFinance.Value = ELRETRA_Edition.GF_Fiche_Financiere.ToString

            Case ELRETRA_Edition.GF_Contrat_Tripartite
                tabEdition.SelectedTab = tabEdition.Tabs("GestionFinance")
                optEditionGestionFinance.Value = ELRETRA_Edition.GF_Contrat_Tripartite.ToString

            '------Contentieux
            Case ELRETRA_Edition.Contentieux_Expedition
                tabEdition.SelectedTab = tabEdition.Tabs("Contentieux")
                optEditionContentieux.Value = ELRETRA_Edition.Contentieux_Expedition.ToString

            Case ELRETRA_Edition.Contentieux_Accorde
                tabEdition.SelectedTab = tabEdition.Tabs("Contentieux")
                optEditionContentieux.Value = ELRETRA_Edition.Contentieux_Accorde.ToString

            Case ELRETRA_Edition.Contentieux_Refuse
                tabEdition.SelectedTab = tabEdition.Tabs("Contentieux")
                optEditionContentieux.Value = ELRETRA_Edition.Contentieux_Refuse.ToString

            Case ELRETRA_Edition.Contentieux_SolliciteAgrement
                tabEdition.SelectedTab = tabEdition.Tabs("Contentieux")
                optEditionContentieux.Value = ELRETRA_Edition.Contentieux_SolliciteAgrement.ToString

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
