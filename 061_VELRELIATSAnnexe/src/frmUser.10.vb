' Moves a user's access rights between a Hashtable keyed by [Global].Droit and the option sets,
' combo and grid of the user form. AffectDroits pushes each stored clsDroit's TypeAcces into its
' option set through SetDroitValue. RecupDroits builds a fresh table back from the controls
' through GetDroitValue, so a level of 0 on screen and a missing key in the table mean the same
' thing. Two establishment rights carry their data in Particularite instead of a level: the
' start-up establishment from the combo and the allowed-establishment list from the grid.
' SelectListeEtab fills that grid from TSF_Etab and initialises the combo, and the first-row
' defaults in AffectDroits and RecupDroits only apply once it has done so. DroitAdmin and
' ChargeTabPageUtilisateur decide which tab pages and buttons are usable.
Imports System.Data.SqlClient
Imports VELRELIA.ControlsLook.GraphisControls
Imports System.Resources

Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win


Partial Public Class frmUser
    Inherits VELRELIA.Forms.FormTS

#Region "Methodes Personnelles"
    ''' <summary>
    ''' Affecte les droits au différent control
    ''' </summary>
    ''' <param name="lstDroits">liste des droits reçu de la base de donnees</param>
    ''' <remarks></remarks>
    Private Sub AffectDroits(ByVal lstDroits As Hashtable)
        ' Before any right is read, optSelf is forced to its third option (index 2) and is not
        ' looked up in lstDroits. Whatever the table holds for this user, that option set
        ' therefore always shows index 2 when rights are displayed.
        Try

            'On valide que le Login ne peut changer lui meme ses proprters droits
            optSelf.CheckedIndex = 2

            'Configuration Logicielle
            SetDroitValue(optConfigurationLogiciel, [Global].Droit.ConfigurationLogicielle, lstDroits)
            'Outils de maintenance
            SetDroitValue(optOutilsMaintenance, [Global].Droit.OutilsDeMaintenance, lstDroits)
            'Administration Base Donnees
            SetDroitValue(optAdministrationBaseDonnees, [Global].Droit.AdministrationBaseDonnees, lstDroits)
            'Debut de l'annee scolaire
            SetDroitValue(optOperationsDebutAnneeScolaire, [Global].Droit.DebutAnneeScolaire, lstDroits)
            'Importation de données
            SetDroitValue(optImportationDonnees, [Global].Droit.ImporatationDonnees, lstDroits)
            'Utilisateurs
            SetDroitValue(optAdministrationUtilisateurs, [Global].Droit.AdministrationUtilisateurs, lstDroits)
            'Opposition
            SetDroitValue(optGestionOppositions, [Global].Droit.Oppositions, lstDroits)
            'Carte remplacee
            SetDroitValue(optGestionCarteRemplace, [Global].Droit.CarteRemplace, lstDroits)
            'Exportation de données
            SetDroitValue(optExportationDonnees, [Global].Droit.ExportationDonnees, lstDroits)

            'res_etab_dem
            If lstDroits.ContainsKey([Global].Droit.ResEtabDemarrage) Then
                ' Particularite holds the start-up establishment and is handed to the combo as a
                ' string. The Hashtable item is late-bound, so the stored object is expected to
                ' expose a Particularite member.
                cboEtablissementAfficherDemarrage.Value = lstDroits([Global].Droit.ResEtabDemarrage).Particularite.ToString()
            Else
                ' With no stored start-up right the combo is given -1, so it does not keep the
                ' selection left over from the previously displayed user.
                cboEtablissementAfficherDemarrage.Value = -1
            End If

            'Établissement autorisé affichage
            If lstDroits.ContainsKey([Global].Droit.EtabAutorise) Then
                ' The allowed establishments are stored in a single Particularite string, and
                ' spaces are removed before it reaches the grid. For example "3, 7" arrives as
                ' "3,7". RecupDroits saves Valeur back unchanged, so a load and save stores the
                ' space-free form.
                grdEtablissementAutoriseAffichage.Valeur = lstDroits([Global].Droit.EtabAutorise).Particularite.ToString().Replace(" ", "")
            Else
                grdEtablissementAutoriseAffichage.Valeur = String.Empty
            End If
            ' When nothing is allowed yet but the grid lists establishments, the first row's
            ' hidden Etab_Id becomes the allowed value; for example an id of 4 gives "4". If the
            ' grid has no rows, because SelectListeEtab has not filled it or TSF_Etab is empty,
            ' Valeur stays empty.
            If grdEtablissementAutoriseAffichage.Rows.Count > 0 And grdEtablissementAutoriseAffichage.Valeur = String.Empty Then
                grdEtablissementAutoriseAffichage.Valeur = CStr(grdEtablissementAutoriseAffichage.Rows(0).Cells("Etab_Id").Value)
            End If


            '---------------Volet Administrateur Droit---------------

            '=============fiches
            'eleve
            SetDroitValue(optFichesEleves, [Global].Droit.FichesEleves, lstDroits)
            '=============Commensal 
            SetDroitValue(optFichesCommensaux, [Global].Droit.FichesCommensaux, lstDroits)
            '=============Divisions 
            SetDroitValue(optFichesDivisions, [Global].Droit.FichesDivisions, lstDroits)
            '------------------Self-------------------------------
            'carte jetable-visualision
            SetDroitValue(optCarteJetableVisualisation, [Global].Droit.SelfCarteJetableVisualisation, lstDroits)
            'carte jetable-edition
            SetDroitValue(optCarteJetableEdition, [Global].Droit.SelfCarteJetableEdition, lstDroits)
            'carte jetable-Consommation manuelle
            SetDroitValue(optCarteJetableConsommationManuelle, [Global].Droit.SelfCarteJetableConsommationM, lstDroits)
            'carte jetable-activation
            SetDroitValue(optCarteJetableActivation, [Global].Droit.SelfCarteJeableActivation, lstDroits)
            'carte jetable-Brulage
            SetDroitValue(optCarteJetableBrulage, [Global].Droit.SelfCarteJetableBrulage, lstDroits)
            'carte jetable-Encaissement
            SetDroitValue(optCarteJetableEncaissement, [Global].Droit.SelfCarteJetableEncaissement, lstDroits)

            'Configurateur----------
            SetDroitValue(optSelfVisualisation, [Global].Droit.SelfVisualation, lstDroits)
            SetDroitValue(optSelfHistorique, [Global].Droit.SelfHistorique, lstDroits)
            SetDroitValue(optSelfEdition, [Global].Droit.SelfEdition, lstDroits)
            SetDroitValue(optSelfConfiguration, [Global].Droit.SelfConfiguration, lstDroits)
            SetDroitValue(optSelfPlageHoraire, [Global].Droit.SelfPlageHoraire, lstDroits)
            SetDroitValue(optSelfExecution, [Global].Droit.SelfExecution, lstDroits)

            '---Repas Aide--
            SetDroitValue(optAideVisualisation, [Global].Droit.AideRepasVisualisation, lstDroits)
            SetDroitValue(optAideHistorique, [Global].Droit.AideRepasHistorique, lstDroits)
            SetDroitValue(optAideEdition, [Global].Droit.AideRepasEdition, lstDroits)
            SetDroitValue(optAideConfiguration, [Global].Droit.AideConfigurationRepas, lstDroits)

            '===============Reservation==
            SetDroitValue(optReservationVisualisation, [Global].Droit.ReservationVisualisation, lstDroits)
            SetDroitValue(optReservationHistorique, [Global].Droit.ReservationHistorique, lstDroits)
            SetDroitValue(optReservationEdition, [Global].Droit.ReservationEdition, lstDroits)
            SetDroitValue(optReservationConfiguration, [Global].Droit.ReservationConfiguration, lstDroits)

            '===============Cafetéria==
            SetDroitValue(optCafeteriaVisualisation, [Global].Droit.CafeteriaVisualisation, lstDroits)
            SetDroitValue(optCafeteriaHistorique, [Global].Droit.CafeteriaHistorique, lstDroits)
            SetDroitValue(optCafeteriaEdition, [Global].Droit.CafeteriaEdition, lstDroits)
            SetDroitValue(optCafeteriaEncaissement, [Global].Droit.CafeteriaEncaissement, lstDroits)
            SetDroitValue(optCafeteriaConfiguration, [Global].Droit.CafeteriaConfiguration, lstDroits)
            SetDroitValue(optCafeteriaPlageHoraire, [Global].Droit.CafeteriaPlageHoraire, lstDroits)

            '===============Retard==

            SetDroitValue(optRetardVisualisation, [Global].Droit.RetardVisualisation, lstDroits)
            SetDroitValue(optRetardHistorique, [Global].Droit.RetardHistorique, lstDroits)
            SetDroitValue(optRetardEdition, [Global].Droit.RetardEdition, lstDroits)
            SetDroitValue(optRetardConfiguration, [Global].Droit.RetardConfiguration, lstDroits)


            '===============Access==

            SetDroitValue(optAccesVisualisation, [Global].Droit.AccessVisualisation, lstDroits)
            SetDroitValue(optAccesHistorique, [Global].Droit.AccessHistorique, lstDroits)
            SetDroitValue(optAccesEdition, [Global].Droit.AccessEdition, lstDroits)
            SetDroitValue(optAccesTelecommande, [Global].Droit.AccessTelecommande, lstDroits)
            SetDroitValue(optAccesConfiguration, [Global].Droit.AccessConfiguration, lstDroits)
            'Photocopie
            SetDroitValue(optPhotocopieVisualisation, [Global].Droit.PhotocopieVisualisation, lstDroits)
            SetDroitValue(optPhotocopieHistorique, [Global].Droit.PhotocopieHistorique, lstDroits)
            SetDroitValue(optPhotocopieEdition, [Global].Droit.PhotocopieEdition, lstDroits)
            SetDroitValue(optPhotocopieConfiguration, [Global].Droit.PhotocopieConfiguration, lstDroits)

            '===============Clefs==

            SetDroitValue(optGestClefVisualisation, [Global].Droit.ClefVisualisation, lstDroits)
            SetDroitValue(optGestClefEdition, [Global].Droit.ClefEdition, lstDroits)
            SetDroitValue(optGestClefHistorique, [Global].Droit.ClefHistorique, lstDroits)
            SetDroitValue(optGestClefConfiguration, [Global].Droit.ClefConfiguration, lstDroits)

            '===============COMPTABILITE==

            SetDroitValue(optComptabiliteVisualisation, [Global].Droit.ComptabiliteVisualisation, lstDroits)
            SetDroitValue(optComptabiliteEdition, [Global].Droit.ComptabiliteEdition, lstDroits)
            SetDroitValue(optComptabiliteConfiguration, [Global].Droit.ComptabiliteConfiguration, lstDroits)

            ' Each accounting sub-operation below has its own option set and its own right. It is
            ' set independently of the three Comptabilite visualisation, edition and configuration
            ' levels above.
            SetDroitValue(optEncaissement, [Global].Droit.ComptabiliteEncaisement, lstDroits)
            SetDroitValue(optPrelevement, [Global].Droit.ComptabilitePrelevement, lstDroits)
            SetDroitValue(optRemboursement, [Global].Droit.ComptabiliteRemboursement, lstDroits)
            SetDroitValue(optTransfert, [Global].Droit.ComptabiliteTransfert, lstDroits)
            SetDroitValue(optFacturation, [Global].Droit.ComptabiliteFacturation, lstDroits)
            SetDroitValue(optReaffectation, [Global].Droit.ComptabiliteReaffectation, lstDroits)
            SetDroitValue(optPaiementSepare, [Global].Droit.ComptabilitePaiementSepare, lstDroits)

            'ELRETRA
            SetDroitValue(optELRETRAVisualisation, [Global].Droit.ELRETRAVisualisation, lstDroits)
            SetDroitValue(optELRETRAEdition, [Global].Droit.ELRETRAEdition, lstDroits)
            SetDroitValue(optELRETRAValidationEdition, [Global].Droit.ELRETRAValidationEdition, lstDroits)
            SetDroitValue(optELRETRAConfiguration, [Global].Droit.ELRETRAConfiguration, lstDroits)
            SetDroitValue(optELRETRAModificationFiche, [Global].Droit.ELRETRAModificationFiche, lstDroits)
            SetDroitValue(optELRETRAModificationMultiple, [Global].Droit.ELRETRAModificationMultiple, lstDroits)
            SetDroitValue(optELRETRAMaintenance, [Global].Droit.ELRETRAMaintenance, lstDroits)
            SetDroitValue(optELRETRAContentieux, [Global].Droit.ELRETRAContentieux, lstDroits)

            'Sondage
            SetDroitValue(optSondageVisualisation, [Global].Droit.SondageVisualisation, lstDroits)
            SetDroitValue(optSondageHistorique, [Global].Droit.SondageHistorique, lstDroits)
            SetDroitValue(optSondageEdition, [Global].Droit.SondageEdition, lstDroits)
            SetDroitValue(optSondageConfiguration, [Global].Droit.SondageConfiguration, lstDroits)

            'Article A Vendre
            SetDroitValue(optArticleAVendreVisualisation, [Global].Droit.ArticleAVendreVisualisation, lstDroits)
            SetDroitValue(optArticleAVendreHistorique, [Global].Droit.ArticleAVendreHistorique, lstDroits)
            SetDroitValue(optArticleAVendreEdition, [Global].Droit.ArticleAVendreEdition, lstDroits)
            SetDroitValue(optArticleAVendreConfiguration, [Global].Droit.ArticleAVendreConfiguration, lstDroits)

        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Retourne la liste des droits saisie par l'utilisateur
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function RecupDroits() As Hashtable
        ' The table is built from scratch on every call. A right the user set to 0 is therefore
        ' absent rather than stored with level 0. optSelf is again forced to index 2 and is not
        ' written to the table by this method.
        Dim lstDroits As New Hashtable

        'On valide que le Login ne peut changer lui meme ses proprters droits
        optSelf.CheckedIndex = 2

        'Configuration Logicielle
        GetDroitValue(optConfigurationLogiciel, [Global].Droit.ConfigurationLogicielle, lstDroits)
        'Outils de maintenance
        GetDroitValue(optOutilsMaintenance, [Global].Droit.OutilsDeMaintenance, lstDroits)
        'Administration Base Donnees
        GetDroitValue(optAdministrationBaseDonnees, [Global].Droit.AdministrationBaseDonnees, lstDroits)
        'Debut de l'annee scolaire
        GetDroitValue(optOperationsDebutAnneeScolaire, [Global].Droit.DebutAnneeScolaire, lstDroits)
        'Importation de données
        GetDroitValue(optImportationDonnees, [Global].Droit.ImporatationDonnees, lstDroits)
        'Utilisareurs
        GetDroitValue(optAdministrationUtilisateurs, [Global].Droit.AdministrationUtilisateurs, lstDroits)
        'Opposition
        GetDroitValue(optGestionOppositions, [Global].Droit.Oppositions, lstDroits)
        'Carte remplacee
        GetDroitValue(optGestionCarteRemplace, [Global].Droit.CarteRemplace, lstDroits)
        'Exportation de données
        GetDroitValue(optExportationDonnees, [Global].Droit.ExportationDonnees, lstDroits)

        'Etablissement res_etab_dem
        If cboEtablissementAfficherDemarrage.Value Is Nothing _
        AndAlso cboEtablissementAfficherDemarrage.Rows.Count > 0 Then
            'Cette portion de code sert a initialiser la colonne Particularite du droit Res_Etab_Dem
            'Car elle n'est pas remplie lors de la création d'un login pour une nouvelle base
            cboEtablissementAfficherDemarrage.ActiveRow = _
                        cboEtablissementAfficherDemarrage.Rows(0)
        End If
        ' If the combo still has no value after the first-row default above, no ResEtabDemarrage
        ' entry is written at all. Otherwise its value is saved as text.
        If Not cboEtablissementAfficherDemarrage.Value Is Nothing Then
            Dim clsD As New [Global].clsDroit
            ' Both establishment entries use TypeAcces 2, and their real content is carried in
            ' Particularite; here that is the combo value converted with CStr.
            clsD.TypeAcces = 2
            clsD.Particularite = CStr(cboEtablissementAfficherDemarrage.Value)
            'Le droit est forcément ékrit car la FormTS le déclare 
            'Dès que l'utilisateur clique sur une ligne du GridUtiliateur
            'Ou lors de la création d'un utilisateur
            lstDroits.Add([Global].Droit.ResEtabDemarrage, clsD)
        End If

        'Établissement autorisé affichage
        If grdEtablissementAutoriseAffichage.Valeur = String.Empty Then
            ' An empty selection falls back to the first grid row, matching the default
            ' AffectDroits applies on load. With an empty grid the EtabAutorise entry is left out
            ' of the table entirely.
            If grdEtablissementAutoriseAffichage.Rows.Count > 0 Then
                Dim clsD As New [Global].clsDroit
                clsD.TypeAcces = 2
                clsD.Particularite = CStr(grdEtablissementAutoriseAffichage.Rows(0).Cells("Etab_Id").Value)
                'Le droit est forcément érit car la FormTS le déclare dès l'initialisation
                lstDroits.Add([Global].Droit.EtabAutorise, clsD)
            End If
        Else
            ' A non-empty selection is saved exactly as the grid reports it in Valeur, for example
            ' "3,7", with TypeAcces 2.
            Dim clsD As New [Global].clsDroit
            clsD.TypeAcces = 2
            clsD.Particularite = grdEtablissementAutoriseAffichage.Valeur
            'Le droit est forcément érit car la FormTS le déclare dès l'initialisation
            lstDroits.Add([Global].Droit.EtabAutorise, clsD)
        End If

        '---------------Volet Administrateur Droit---------------
        'fiche eleves
        GetDroitValue(optFichesEleves, [Global].Droit.FichesEleves, lstDroits)
        'fiche Commensaux
        GetDroitValue(optFichesCommensaux, [Global].Droit.FichesCommensaux, lstDroits)
        'fiche Divisions
        GetDroitValue(optFichesDivisions, [Global].Droit.FichesDivisions, lstDroits)

        '------------------Self-------------------------------
        'carte jetable-visualision
        GetDroitValue(optCarteJetableVisualisation, [Global].Droit.SelfCarteJetableVisualisation, lstDroits)
        'carte jetable-edition
        GetDroitValue(optCarteJetableEdition, [Global].Droit.SelfCarteJetableEdition, lstDroits)
        'carte jetable-Consommation manuelle
        GetDroitValue(optCarteJetableConsommationManuelle, [Global].Droit.SelfCarteJetableConsommationM, lstDroits)
        'carte jetable-activation
        GetDroitValue(optCarteJetableActivation, [Global].Droit.SelfCarteJeableActivation, lstDroits)
        'carte jetable-Brulage
        GetDroitValue(optCarteJetableBrulage, [Global].Droit.SelfCarteJetableBrulage, lstDroits)
        'carte jetable-Encaissement
        GetDroitValue(optCarteJetableEncaissement, [Global].Droit.SelfCarteJetableEncaissement, lstDroits)

        'Configurateur-----------------------

        GetDroitValue(optSelfHistorique, [Global].Droit.SelfHistorique, lstDroits)
        ' This group is read in a different order from the one AffectDroits uses to display it.
        ' The order has no effect because each right goes into the Hashtable under its own key.
        GetDroitValue(optSelfEdition, [Global].Droit.SelfEdition, lstDroits)
        GetDroitValue(optSelfVisualisation, [Global].Droit.SelfVisualation, lstDroits)
        GetDroitValue(optSelfExecution, [Global].Droit.SelfExecution, lstDroits)
        GetDroitValue(optSelfConfiguration, [Global].Droit.SelfConfiguration, lstDroits)
        GetDroitValue(optSelfPlageHoraire, [Global].Droit.SelfPlageHoraire, lstDroits)

        '---Repas Aide--
        GetDroitValue(optAideVisualisation, [Global].Droit.AideRepasVisualisation, lstDroits)
        GetDroitValue(optAideHistorique, [Global].Droit.AideRepasHistorique, lstDroits)
        GetDroitValue(optAideEdition, [Global].Droit.AideRepasEdition, lstDroits)
        GetDroitValue(optAideConfiguration, [Global].Droit.AideConfigurationRepas, lstDroits)

        '=====Reservation
        GetDroitValue(optReservationVisualisation, [Global].Droit.ReservationVisualisation, lstDroits)
        GetDroitValue(optReservationHistorique, [Global].Droit.ReservationHistorique, lstDroits)
        GetDroitValue(optReservationEdition, [Global].Droit.ReservationEdition, lstDroits)
        GetDroitValue(optReservationConfiguration, [Global].Droit.ReservationConfiguration, lstDroits)

        '=====Cafeteria
        GetDroitValue(optCafeteriaVisualisation, [Global].Droit.CafeteriaVisualisation, lstDroits)
        GetDroitValue(optCafeteriaHistorique, [Global].Droit.CafeteriaHistorique, lstDroits)
        GetDroitValue(optCafeteriaEdition, [Global].Droit.CafeteriaEdition, lstDroits)
        GetDroitValue(optCafeteriaEncaissement, [Global].Droit.CafeteriaEncaissement, lstDroits)
        GetDroitValue(optCafeteriaConfiguration, [Global].Droit.CafeteriaConfiguration, lstDroits)
        GetDroitValue(optCafeteriaPlageHoraire, [Global].Droit.CafeteriaPlageHoraire, lstDroits)

        '=======Retard
        GetDroitValue(optRetardVisualisation, [Global].Droit.RetardVisualisation, lstDroits)
        GetDroitValue(optRetardHistorique, [Global].Droit.RetardHistorique, lstDroits)
        GetDroitValue(optRetardEdition, [Global].Droit.RetardEdition, lstDroits)
        GetDroitValue(optRetardConfiguration, [Global].Droit.RetardConfiguration, lstDroits)

        '=======Access
        GetDroitValue(optAccesVisualisation, [Global].Droit.AccessVisualisation, lstDroits)
        GetDroitValue(optAccesHistorique, [Global].Droit.AccessHistorique, lstDroits)
        GetDroitValue(optAccesEdition, [Global].Droit.AccessEdition, lstDroits)
        GetDroitValue(optAccesTelecommande, [Global].Droit.AccessTelecommande, lstDroits)
        GetDroitValue(optAccesConfiguration, [Global].Droit.AccessConfiguration, lstDroits)

        'Photocopie
        GetDroitValue(optPhotocopieVisualisation, [Global].Droit.PhotocopieVisualisation, lstDroits)
        GetDroitValue(optPhotocopieHistorique, [Global].Droit.PhotocopieHistorique, lstDroits)
        GetDroitValue(optPhotocopieEdition, [Global].Droit.PhotocopieEdition, lstDroits)
        GetDroitValue(optPhotocopieConfiguration, [Global].Droit.PhotocopieConfiguration, lstDroits)

        '===============Clefs==

        GetDroitValue(optGestClefVisualisation, [Global].Droit.ClefVisualisation, lstDroits)
        GetDroitValue(optGestClefEdition, [Global].Droit.ClefEdition, lstDroits)
        GetDroitValue(optGestClefHistorique, [Global].Droit.ClefHistorique, lstDroits)
        GetDroitValue(optGestClefConfiguration, [Global].Droit.ClefConfiguration, lstDroits)

        '===============COMPTABILITE==
        GetDroitValue(optComptabiliteVisualisation, [Global].Droit.ComptabiliteVisualisation, lstDroits)
        GetDroitValue(optComptabiliteEdition, [Global].Droit.ComptabiliteEdition, lstDroits)
        GetDroitValue(optComptabiliteConfiguration, [Global].Droit.ComptabiliteConfiguration, lstDroits)

        ' Each accounting sub-operation is saved only when its own option set is above 0, whatever
        ' the Comptabilite levels above hold.
        GetDroitValue(optEncaissement, [Global].Droit.ComptabiliteEncaisement, lstDroits)
        GetDroitValue(optPrelevement, [Global].Droit.ComptabilitePrelevement, lstDroits)
        GetDroitValue(optRemboursement, [Global].Droit.ComptabiliteRemboursement, lstDroits)
        GetDroitValue(optTransfert, [Global].Droit.ComptabiliteTransfert, lstDroits)
        GetDroitValue(optFacturation, [Global].Droit.ComptabiliteFacturation, lstDroits)
        GetDroitValue(optReaffectation, [Global].Droit.ComptabiliteReaffectation, lstDroits)
        GetDroitValue(optPaiementSepare, [Global].Droit.ComptabilitePaiementSepare, lstDroits)

        'ELRETRA
        GetDroitValue(optELRETRAVisualisation, [Global].Droit.ELRETRAVisualisation, lstDroits)
        GetDroitValue(optELRETRAEdition, [Global].Droit.ELRETRAEdition, lstDroits)
        GetDroitValue(optELRETRAValidationEdition, [Global].Droit.ELRETRAValidationEdition, lstDroits)
        GetDroitValue(optELRETRAConfiguration, [Global].Droit.ELRETRAConfiguration, lstDroits)
        GetDroitValue(optELRETRAModificationFiche, [Global].Droit.ELRETRAModificationFiche, lstDroits)
        GetDroitValue(optELRETRAModificationMultiple, [Global].Droit.ELRETRAModificationMultiple, lstDroits)
        GetDroitValue(optELRETRAMaintenance, [Global].Droit.ELRETRAMaintenance, lstDroits)
        GetDroitValue(optELRETRAContentieux, [Global].Droit.ELRETRAContentieux, lstDroits)

        'Sondage
        GetDroitValue(optSondageVisualisation, [Global].Droit.SondageVisualisation, lstDroits)
        GetDroitValue(optSondageHistorique, [Global].Droit.SondageHistorique, lstDroits)
        GetDroitValue(optSondageEdition, [Global].Droit.SondageEdition, lstDroits)
        GetDroitValue(optSondageConfiguration, [Global].Droit.SondageConfiguration, lstDroits)

        'Article A Vendre
        GetDroitValue(optArticleAVendreVisualisation, [Global].Droit.ArticleAVendreVisualisation, lstDroits)
        GetDroitValue(optArticleAVendreHistorique, [Global].Droit.ArticleAVendreHistorique, lstDroits)
        GetDroitValue(optArticleAVendreEdition, [Global].Droit.ArticleAVendreEdition, lstDroits)
        GetDroitValue(optArticleAVendreConfiguration, [Global].Droit.ArticleAVendreConfiguration, lstDroits)

        ' The caller receives one entry per right whose level is above 0, plus ResEtabDemarrage
        ' and EtabAutorise when they have a value. Hashtable.Add throws on a repeated key and
        ' nothing here catches it, so each Droit value may be read only once in this method.
        Return lstDroits
    End Function

    ''' <summary>
    ''' Assigne les valeurs a laffichage
    ''' </summary>
    ''' <param name="optsetDroit"></param>
    ''' <param name="DroitSoft"></param>
    ''' <param name="lstDroits"></param>
    ''' <remarks></remarks>
    Private Sub SetDroitValue(ByRef optsetDroit As Infragistics.Win.UltraWinEditors.UltraOptionSet, ByVal DroitSoft As [Global].Droit, ByVal lstDroits As Hashtable)
        ' Errors are caught per right, so a failing entry leaves that one option set unchanged
        ' while AffectDroits goes on filling the others.
        Try

            ' A right missing from the table shows as option value 0, and GetDroitValue leaves
            ' value 0 out of the table, so absence and 0 round-trip to each other.
            If lstDroits.ContainsKey(DroitSoft) Then
                ' The Hashtable item is late-bound, so this reads TypeAcces from the stored
                ' clsDroit. For example, TypeAcces 2 selects the item of the option set whose
                ' value is 2.
                optsetDroit.Value = lstDroits(DroitSoft).TypeAcces
            Else
                optsetDroit.Value = 0
            End If

        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Recupere les valeurs saisie et les ajoutes a la liste des droits
    ''' </summary>
    ''' <param name="optsetDroit"></param>
    ''' <param name="DroitSoft"></param>
    ''' <param name="lstDroits"></param>
    ''' <remarks></remarks>
    Private Sub GetDroitValue(ByVal optsetDroit As Infragistics.Win.UltraWinEditors.UltraOptionSet, ByVal DroitSoft As [Global].Droit, ByRef lstDroits As Hashtable)

        ' Only levels above 0 are saved. For example, a value of 1 produces a clsDroit with
        ' TypeAcces 1 and an empty Particularite, while 0 adds nothing to the table.
        If optsetDroit.Value > 0 Then
            Dim clsD As New [Global].clsDroit
            clsD.TypeAcces = CInt(optsetDroit.Value)
            clsD.Particularite = ""
            ' Add throws ArgumentException if DroitSoft is already present in lstDroits. That
            ' exception leaves RecupDroits, since neither method catches it.
            lstDroits.Add(DroitSoft, clsD)
        End If
    End Sub

    ''' <summary>
    ''' Rempli le grid liste etablissement autoriser affichage
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SelectListeEtab()

        ' The wait cursor is shown while the query runs and the grid is configured; the last line
        ' of the method puts the default cursor back.
        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        Dim strSQL As String
        ' All establishments are loaded, sorted by name. Etab_Id is kept as a hidden column
        ' because AffectDroits and RecupDroits read it from the first row as the default allowed
        ' value.
        strSQL = "SELECT  Etab_Id, Etab_Nom "
        strSQL += "FROM TSF_Etab "
        strSQL += "ORDER BY Etab_Nom "

        ' Charger runs the query and fills the grid. It receives the form name and a resource
        ' manager over the Libelle_TSAnnexe labels of the Ressources assembly.
        grdEtablissementAutoriseAffichage.Charger(strSQL, Me.Name, _
           New Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSAnnexe", GetType(Ressources.Ressources).Assembly))

        ' The following settings only change presentation: the id is hidden, names are 220 wide,
        ' and headers, row selectors and borders are turned off. With the transparent background,
        ' the grid reads as a plain list.
        grdEtablissementAutoriseAffichage.Bands(0).Columns("Etab_Id").Hidden = True
        grdEtablissementAutoriseAffichage.Bands(0).Columns("Etab_Nom").Width = 220
        grdEtablissementAutoriseAffichage.Bands(0).ColHeadersVisible = False
        grdEtablissementAutoriseAffichage.Bands(0).Override.RowSelectors = DefaultableBoolean.False
        grdEtablissementAutoriseAffichage.Bands(0).Override.BorderStyleRow = _
            UIElementBorderStyle.None
        grdEtablissementAutoriseAffichage.Bands(0).Override.BorderStyleCell = _
            UIElementBorderStyle.None

        grdEtablissementAutoriseAffichage.BackColor = Color.Transparent

        ' The start-up combo is initialised with Init when exactly one establishment exists, and
        ' with InitTous when there are none or several. This count depends on the grid having been
        ' loaded just above.
        If grdEtablissementAutoriseAffichage.Rows.Count = 1 Then
            cboEtablissementAfficherDemarrage.Init()
        Else
            cboEtablissementAfficherDemarrage.InitTous()
        End If

        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)

    End Sub

    ''' <summary>
    ''' Utiliser pour determiner le première enregistrement dans la base il correspond a l'administrateur
    ''' </summary>
    ''' <param name="row"></param>
    ''' <remarks></remarks>
    Private Sub DroitAdmin(ByVal row As Infragistics.Win.UltraWinGrid.UltraGridRow)
        ' The tab control itself is always enabled; only its individual pages are switched on or
        ' off.
        tabDroits.Enabled = True

        For Each tab As UltraTab In tabDroits.Tabs
            ' Each page is enabled unless the selected row's GroupeUser_Id is 1. For example, a
            ' row in group 1 leaves every page disabled, so its rights cannot be edited from these
            ' pages, while group 3 enables them all. The comparison is late-bound on the cell
            ' Value.
            tab.TabPage.Enabled = (row.Cells("GroupeUser_Id").Value <> 1)
        Next
    End Sub

    ''' <summary>
    ''' Limite l'acces de l'onglet des utilsateur
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ChargeTabPageUtilisateur()
        ' Both the button bar and the user grid are put in consultation mode first. Button access
        ' is then limited through the AdministrationUtilisateurs right.
        BoutonsUser.ModeEdit = ControlsLook.ModeEdit.Consulte
        grdUser.ModeEdit = ControlsLook.ModeEdit.Consulte
        BoutonsUser.AccesBoutons([Global].Droit.AdministrationUtilisateurs)
        ' The user list is loaded last, after the edit modes and button access have been set.
        SelectListeUser()
    End Sub

#End Region

End Class
