' Fills the Kiosk tab's controls from configuration settings, shows the tab as loaded, rebuilds
' the cash-acceptor payment-mode choices and enables controls from a check editor. Every setting
' is read with ConfigEVROTEC.Value and a default, which is used when the key is absent. After all
' values are set, the loading routine stores True in the tab's Tag. InitMonnayeurTypeEncaiss
' builds its item list from cboKSK_ModelKiosk, which the loading routine fills from configuration.
' ModeControl enables or disables every sibling of a check editor according to its state.
Imports VELRELIA.Config
Imports VELRELIA.Global
Imports VELRELIA.Validation
Imports VELRELIA.Constants
Imports VELRELIA.Utilities
Imports VELRELIA.Classes
Imports VELRELIA.Conversion
Imports VELRELIA.Database
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinTabControl

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Chargement du tab "Kiosk"
    ''' </summary>
    Private Sub ChargeTabPageKiosk()

        'Initialisation de l'IHM
        chkKSK_LecteurRS232.Checked = ConfigEVROTEC.Value("bKSKLecteurRS232", False)
        txtKSK_Borne.Value = ConfigEVROTEC.Value("iKSKBorne", 1)
        chkKSK_Rs232Hybride.Checked = ConfigEVROTEC.Value("bKSKRS232Hybride", False)
        chkKSK_ModeAPLON.Checked = ConfigEVROTEC.Value("bKSKModeAPLON", False)
        ' An empty-string default leaves these numeric boxes blank rather than showing zero when
        ' no card number is stored.
        numKSK_CarteMaintenance.Text = ConfigEVROTEC.Value("iKSKCarteMaintenance", "")
        numKSK_CarteCaisse.Text = ConfigEVROTEC.Value("iKSKCarteCaisse", "")
        txtKSKCheminReseau.Text = ConfigEVROTEC.Value("sKSKCheminReseau", "C:\VELRELIA\ECHANGES")
        txtKSKLogoPub.Text = ConfigEVROTEC.Value("sKSKLogoPub", "")
        numKSK_DelaiTimeOut.Text = ConfigEVROTEC.Value("iKSKDelaiTimeOut", 20)
        ' These keys carry an "i" prefix but feed Checked properties. They default to True, so the
        ' features are on when nothing is stored.
        chkKSK_IdentificationViaPwd.Checked = ConfigEVROTEC.Value("iKSKIdentificationViaPwd", True)
        chkKSK_WebTjrsAccessible.Checked = ConfigEVROTEC.Value("iKSKWebTjrsAccessible", False)
        chkKSK_ModifPwd.Checked = ConfigEVROTEC.Value("iKSKModifPwd", True)


        ' Passes the stored printer port number to InitPortCOMValue for the printer combo. The
        ' number defaults to 1.
        InitPortCOMValue(cboKSK_PortComImprimante, ConfigEVROTEC.Value("iKSKImpPortCom", 1))
        cboKSK_ModelKiosk.Value = ConfigEVROTEC.Value("sKSKModel", "rouge")
        chkKSK_EtatTG2460.Checked = ConfigEVROTEC.Value("bKSKEtatTG2460", True)

        txtKSK_NomSiteInternet1.Value = ConfigEVROTEC.Value("sKSKNomSiteInternet1", "")
        txtKSK_NomSiteInternet2.Value = ConfigEVROTEC.Value("sKSKNomSiteInternet2", "")
        txtKSK_NomSiteInternet3.Value = ConfigEVROTEC.Value("sKSKNomSiteInternet3", "")
        txtKSK_UrlSiteInternet1.Value = ConfigEVROTEC.Value("sKSKUrlSiteInternet1", "")
        txtKSK_UrlSiteInternet2.Value = ConfigEVROTEC.Value("sKSKUrlSiteInternet2", "")
        txtKSK_UrlSiteInternet3.Value = ConfigEVROTEC.Value("sKSKUrlSiteInternet3", "")
        chkKSK_RestrictInternet.Checked = ConfigEVROTEC.Value("bKSKRestrictInternet", True)

        chkKSK_Consultation.Checked = ConfigEVROTEC.Value("bKSKConsultation", True)
        chkKSK_ConsultationImprimer.Checked = ConfigEVROTEC.Value("bKSKConsultationImprimer", True)
        chkKSK_Menu.Checked = ConfigEVROTEC.Value("bKSKMenu", False)

        chkKSK_CartePerdue.Checked = ConfigEVROTEC.Value("bKSKCartePerdue", False)
        txtKSK_SendMailTo.Text = ConfigEVROTEC.Value("sKSKSendMailTo", "")

        chkKSK_AfficheMessagePerso.Checked = ConfigEVROTEC.Value("bKSKAfficheMessagePerso", True)

        chkKSK_Reservation.Checked = ConfigEVROTEC.Value("bKSKReservation", False)
        numKSK_BorneReserv.Text = ConfigEVROTEC.Value("iKSKBorneReserv", 1)
        cboKSK_ReservElv.Value = ConfigEVROTEC.Value("iKSKReservElv", 0)
        cboKSK_ReservCom.Value = ConfigEVROTEC.Value("iKSKReservCom", 0)
        cboKSK_ReservStg.Value = ConfigEVROTEC.Value("iKSKReservStg", 0)

        ' The Boolean key only matters when no ticket mode string is stored, because the string is
        ' read with an empty default here. For example, the Boolean True with the string
        ' "toujours" gives "toujours". The Boolean True with no string gives "sansCarte". With
        ' neither key stored, the mode is "toujours".
        If ConfigEVROTEC.Value("bKSKReservTicketQueSansCarte", False) AndAlso ConfigEVROTEC.Value("sKSKReservTicket", "") = "" Then
            cboKSK_ReservTicket.Value = "sansCarte"
        Else
            cboKSK_ReservTicket.Value = ConfigEVROTEC.Value("sKSKReservTicket", "toujours")
        End If

        numKSK_SemainesReserv.Text = ConfigEVROTEC.Value("iKSKSemainesReserv", 8)
        numKSK_BloqueReserv.Text = ConfigEVROTEC.Value("iKSKBloqueReserv", 0)

        txtKSK_HeureLimiteJPlus1.Value = ConfigEVROTEC.Value("sKSKHeureLimiteJPlus1", "00:00")

        'Réservation Flash
        chkKSK_ReservFlash.Checked = ConfigEVROTEC.Value("bKSKReservFlash", False)
        txtKSK_FlashDebut.Value = ConfigEVROTEC.Value("sKSKFlashDebut", "")
        txtKSK_FlashFin.Value = ConfigEVROTEC.Value("sKSKFlashFin", "")

        chkKSK_Retard.Checked = ConfigEVROTEC.Value("bKSKRetard", False)
        chkKSK_RetardMotif.Checked = ConfigEVROTEC.Value("bKSKRetardMotif", False)
        chkKSK_RetardMotifObligatoire.Checked = ConfigEVROTEC.Value("bKSKRetardMotifObligatoire", False)

        chkKSK_Presence.Checked = ConfigEVROTEC.Value("bKSKPresence", False)
        chkKSK_PresenceAccesDirect.Checked = ConfigEVROTEC.Value("bKSKPresenceAccesDirect", False)
        numKSK_PresenceEntree.Text = ConfigEVROTEC.Value("iKSKPresenceEntree", 0)
        numKSK_PresenceSortie.Text = ConfigEVROTEC.Value("iKSKPresenceSortie", 0)

        chkKSK_Photo.Checked = ConfigEVROTEC.Value("bKSKPhoto", False)

        InitPortCOMValue(cboKSK_PortComCB, ConfigEVROTEC.Value("iKSKPortComCAD30", 1))

        chkKSK_CBMinMaxAutorise.Checked = ConfigEVROTEC.Value("bKSKCBMinMaxAutorise", False)

        numKSK_NbMiniRepas.Text = ConfigEVROTEC.Value("iKSKNbMiniRepas", 0)
        ' The minimum is assigned through Text and the maximum through Value. A change to one
        ' should be matched on the other control's property.
        numKSK_NbMaxRepas.Value = ConfigEVROTEC.Value("iKSKNbMaxRepas", 0)

        ' Amounts are stored as integers and converted by AmountToDecimal before display. The same
        ' conversion applies to the cash-acceptor bounds below.
        txtKSK_CBMinMontant.Value = VELRELIA.Conversion.Convert.AmountToDecimal(ConfigEVROTEC.Value("iKSKCBMinMontant", 0))
        txtKSK_CBMaxMontant.Value = VELRELIA.Conversion.Convert.AmountToDecimal(ConfigEVROTEC.Value("iKSKCBMaxMontant", 0))
        ' This key uses a "txt" prefix. Saving code must write the same name, or this option falls
        ' back to "repas".
        optKSK_TypeAutorisation.Value = ConfigEVROTEC.Value("txtKSKCBTypeAutorisation", "repas")

        cboKSK_ModelCB.Value = ConfigEVROTEC.Value("sKSKCBModel", "AUCUN")

        chkKSK_GererErrI1.Checked = ConfigEVROTEC.Value("bKSKGererErrI1", False)

        chkKSK_Monnayeur.Checked = ConfigEVROTEC.Value("bKSKMonnayeur", False)
        'Min/Max et nb de repas autorisé
        chkKSK_MonnayeurMinMaxAutorise.Checked = ConfigEVROTEC.Value("bKSKMonnayeurMinMaxAutorise", False)
        numKSK_MonnayeurNbMiniRepas.Text = ConfigEVROTEC.Value("iKSKMonnayeurNbMiniRepas", 0)
        numKSK_MonnayeurNbMaxRepas.Value = ConfigEVROTEC.Value("iKSKMonnayeurNbMaxRepas", 0)
        txtKSK_MonnayeurMinMontant.Value = VELRELIA.Conversion.Convert.AmountToDecimal(ConfigEVROTEC.Value("iKSKMonnayeurMinMontant", 0))
        txtKSK_MonnayeurMaxMontant.Value = VELRELIA.Conversion.Convert.AmountToDecimal(ConfigEVROTEC.Value("iKSKMonnayeurMaxMontant", 0))
        optKSK_MonnayeurTypeAutorisation.Value = ConfigEVROTEC.Value("txtKSKMonnayeurTypeAutorisation", "repas")
        cboKSK_MonnayeurTypeEncaiss.Value = ConfigEVROTEC.Value("iKSKMonnayeurTypeEncaiss", 0)

        cboKSK_MonnayeurFonctionnement.Value = ConfigEVROTEC.Value("iKSKMonnayeurFonctionnement", 0)

        ' When iKSKMonnayeurType is absent, the type comes from bKSKMonnayeurGuardianV1: 1 if that
        ' flag is True, otherwise 0. A stored iKSKMonnayeurType always takes precedence.
        cboKSK_MonnayeurType.Value = ConfigEVROTEC.Value("iKSKMonnayeurType", IIf(ConfigEVROTEC.Value("bKSKMonnayeurGuardianV1", False), 1, 0))

        chkKSK_DepotCheque.Checked = ConfigEVROTEC.Value("bKSKDepotCheque", True)
        chkKSK_DepotChequeSaisieComplement.Checked = ConfigEVROTEC.Value("bKSKSaisieComplement", False)
        chkKSK_NumChqObligatoire.Checked = ConfigEVROTEC.Value("bKSKNumChqObligatoire", False)
        chkKSK_OrdrePrelev.Checked = ConfigEVROTEC.Value("bKSKOrdrePrelev", False)

        chkKSK_DepotChequePrint.Checked = ConfigEVROTEC.Value("bKSKPrintRecuCheque", True)

        'CJ
        chkKSK_CJ.Checked = ConfigEVROTEC.Value("bKSKCJ", False)
        numKSK_TarifCJ.Text = ConfigEVROTEC.Value("iKSKCJTarif", 1)
        optKSK_CJ.Value = ConfigEVROTEC.Value("txtKSKCJType", "cj")
        numKSK_LimiteCJ.Text = ConfigEVROTEC.Value("iKSKCJLimite", 1)
        chkKSK_CJEspece.Checked = ConfigEVROTEC.Value("bKSKCJEspece", True)
        chkKSK_CJCB.Checked = ConfigEVROTEC.Value("bKSKCJCB", True)

        chkKSK_CarteOublie.Checked = ConfigEVROTEC.Value("bKSKCarteOublie", True)
        numKSK_LimiteOubli.Text = ConfigEVROTEC.Value("iKSKOubliLimite", 0)
        chkKSK_CarteOublieParrain.Checked = ConfigEVROTEC.Value("bKSKCarteOublieParrain", True)
        chkKSK_CarteOublieTemporaire.Checked = ConfigEVROTEC.Value("bKSKCarteOublieTemporaire", True)
        optKSK_CarteOublieTemporaire.Value = ConfigEVROTEC.Value("txtKSKOubliType", "cj")
        chkKSK_CarteOublieMajo.Checked = ConfigEVROTEC.Value("bKSKCarteOublieMajo", False)


        '========================================================================================
        'Fonctionnalités SX32
        '========================================================================================
        chkKSK_CarteOublieTemporaireRAZ.Checked = ConfigEVROTEC.Value("bKSKCarteOublieTemporaireRAZ", False)


        '========================================================================================
        'Paramètres Aplon V4
        '========================================================================================

        impKSK_Model.ValueImprimante = ConfigEVROTEC.Value("iKSKImpModel", 4)

        txtKSK_AplonCheminFichierEleves.Text = ConfigEVROTEC.Value("sKSKAplonCheminFichierEleves", "")
        txtKSK_AplonCheminFichierMotifsRetard.Text = ConfigEVROTEC.Value("sKSKAplonCheminFichierMotifsRetard", "")
        txtKSK_AplonCheminFichierRetards.Text = ConfigEVROTEC.Value("sKSKAplonCheminFichierRetards", "")
        txtKSK_AplonCheminFichierEchangeRetard.Text = ConfigEVROTEC.Value("sKSKAplonCheminFichierEchangeRetard", "")
        numKSK_AplonDelaiSynchro.Text = ConfigEVROTEC.Value("iKSKAplonDelaiSynchro", 5)
        numKSK_AplonQuotaNombre.Text = ConfigEVROTEC.Value("iKSKAplonQuotaNombre", 0)
        cboKSK_AplonQuotaFrequence.Value = ConfigEVROTEC.Value("iKSKAplonQuotaFrequence", 3)

        chkKSK_AplonCartesLorbeVo.Checked = ConfigEVROTEC.Value("bKSKAplonCartesLorbeVo", False)

        'Liste des établissements autorisés
        Dim compt As Integer
        Dim elmt As ValueListItem
        Dim i As Integer

        ' The number of authorized establishments. Each index i from 0 to compt-1 has three keys
        ' suffixed with i: Id, Lib and Checked. With compt = 2 the keys read are iKSKEtab_Id0 and
        ' iKSKEtab_Id1, and so on. A count of 0 or less leaves the list empty.
        compt = ConfigEVROTEC.Value("iKSKEtabAutorise", 0)

        ' Clearing first stops a second load of the tab from duplicating the entries.
        Me.lstKSK_Etab.Items.Clear()

        i = 0
        For i = 0 To compt - 1
            elmt = New ValueListItem()
            ' Missing entries default to id i+1 and label "Etablissement i+1". Index 0 therefore
            ' becomes id 1, "Etablissement 1".
            elmt.DataValue = ConfigEVROTEC.Value("iKSKEtab_Id" & i.ToString(), i + 1)
            elmt.DisplayText = ConfigEVROTEC.Value("iKSKEtab_Lib" & i.ToString(), "Etablissement " & (i + 1).ToString)
            ' Each item is added with its stored checked state, which defaults to unchecked.
            lstKSK_Etab.Items.Add(elmt, ConfigEVROTEC.Value("iKSKEtab_Checked" & i.ToString(), False))
        Next

        ' Runs after every Kiosk setting and the establishment list are in place, and passes
        ' Nothing as its argument.
        Me.ActualiserListeAppliCompte(Nothing)

        '-> Onglet chargé
        Me.tabEVROTEC.Tabs("Kiosk").Tag = True

    End Sub

    ''' <summary>
    ''' Rebuilds the payment-mode combo and tries to keep the previous selection. For model "open",
    ''' only modes 1 and 3 are offered. If the previous mode was 2, index 0 (mode 1) is selected and
    ''' the method returns. If it was 3, the method falls through and restores 3. For any other
    ''' model, all four modes 0 to 3 are listed and the previous value is restored.
    ''' </summary>
    Private Sub InitMonnayeurTypeEncaiss()
        Dim vals As List(Of String) = New List(Of String)
        ' This is the fallback selection when the combo has nothing selected, for example on its
        ' first build.
        Dim iValDef As Int16 = 0

        ' The selection is read before Items.Clear below; after the clear it would be gone.
        If Not cboKSK_MonnayeurTypeEncaiss.SelectedItem Is Nothing Then
            iValDef = cboKSK_MonnayeurTypeEncaiss.SelectedItem.DataValue
        End If

        vals.Add("Encaisser un nombre de repas")
        vals.Add("Encaisser un montant libre")
        vals.Add("Laisser l'utilisateur choisir")
        vals.Add("Montant libre sans rendu de monnaie")

        cboKSK_MonnayeurTypeEncaiss.Items.Clear()

        'Monnayeurs CF2
        If cboKSK_ModelKiosk.Value = "open" Then
            ' DataValue is CShort so that its type matches the Int16 held in iValDef when Value is
            ' assigned at the end. The display texts are taken by index from vals, so mode numbers
            ' match list positions.
            cboKSK_MonnayeurTypeEncaiss.Items.Add(New ValueListItem(CShort(1), vals(1)))
            cboKSK_MonnayeurTypeEncaiss.Items.Add(New ValueListItem(CShort(3), vals(3)))
            ' For modes 1 and 3 nothing happens here, so execution reaches the final assignment,
            ' which reselects that mode.
            Select Case iValDef
                Case 1, 3
                Case Else
                    cboKSK_MonnayeurTypeEncaiss.SelectedIndex = 0
                    Return
            End Select
        Else
            ' The loop index becomes the DataValue, so each mode number equals its position in
            ' vals.
            For i As Integer = 0 To vals.Count - 1
                cboKSK_MonnayeurTypeEncaiss.Items.Add(New ValueListItem(CShort(i), vals(i)))
            Next
        End If

        ' Restores the previous mode in the rebuilt list, or 0 when nothing was selected before.
        cboKSK_MonnayeurTypeEncaiss.Value = iValDef
    End Sub

    ''' <summary>
    ''' Active ou non le contenu d'un GroupBox en fonction de la selection d'une UltraCheckEditor
    ''' Indispensable de mettre en place cette fonction car les GroupBox créés contenaut des CheckEditor
    ''' ont une bordure et sont comptabilisés par "Controls"
    ''' </summary>
    ''' <param name="ctrlValide">Control de validation de l'état des autres Controls du Parent</param>
    Private Sub ModeControl(ByVal ctrlValide As UltraCheckEditor)

        Dim ctrl As Control

        For Each ctrl In ctrlValide.Parent.Controls
            ' Siblings are matched by Name, not by reference. A sibling with the same Name as the
            ' check editor would be skipped too.
            If ctrl.Name <> ctrlValide.Name Then
                ctrl.Enabled = ctrlValide.Checked
            End If
        Next

    End Sub

End Class
