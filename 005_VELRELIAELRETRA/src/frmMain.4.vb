' Dispatches each click from the main toolbar manager to an action chosen by the clicked tool's
' key. Most entries first ask Autorisation.AccesMenu whether the user holds a given right. They
' then open a form through AfficherForm and store the returned form in a form-level field, which
' later clicks pass in again; several also call a view method such as AfficheEdit on that form.
' Other entries start external programs or documents under the folder read from the sCheminLocal
' setting, and show any exception text in a message box. Entries tied to a host read identifiers
' from FormActive, but only when that form is named frmHote.
Imports System.IO
Imports Infragistics.Win.UltraWinToolbars
Imports VELRELIA.Affichage.Affichage
Imports VELRELIA.Crystal
Imports VELRELIA.Environnement
Imports VELRELIA.Environnement.CommunicationInterProcessus
Imports VELRELIA.Forms
Imports VELRELIA.Global
Imports VELRELIA.Passe
Imports VELRELIA.TSMaintenance
Imports VELRELIA.TSAnnexe
Imports VELRELIA.TSCompta
Imports VELRELIA.TSEtiquette
Imports VELRELIA.TSGlobal
Imports VELRELIA.Web.Internet
Imports VELRELIA.Edition
Imports VELRELIA.Config

Partial Class frmMain
    Inherits Form

    ''' <summary>
    ''' Keys of top-level menus and submenus have empty cases, so clicking them changes only the
    ''' cursor; keys not listed fall into Case Else, which also does nothing.
    ''' </summary>
    Private Sub MenuELRETRA_ToolClick(ByVal sender As Object, ByVal e As ToolClickEventArgs) Handles MenuELRETRA.ToolClick

        ' The hourglass is set before the dispatch and set back to normal after End Select, so
        ' long actions show it; the Exit Select in the launcher entry still reaches that reset.
        Cursor.Current = Curseur(Curseurs.Sablier)

        Select Case e.Tool.Key

            Case "mnuFichier"

            ' The menu entry and the toolbar button share one case, so both open frmHote with
            ' TypeHote.Eleve through the same fHoteEleve field.
            Case "mnuFichierEleves", "mnuBtnEleve"
                If Autorisation.AccesMenu(Droit.ELRETRA_Eleve, e.Tool, True) Then fHoteEleve =
                    CType(AfficherForm(fHoteEleve, GetType(frmHote), TypeHote.Eleve), frmHote)

            Case "mnuFichierDivision"
                If Autorisation.AccesMenu(Droit.ELRETRA_Classe, e.Tool, True) Then fDivision =
                    CType(AfficherForm(fDivision, GetType(frmDivision)), frmDivision)

            Case "mnuFichierGroupe"
                If Autorisation.AccesMenu(Droit.ELRETRA_Groupe, e.Tool, True) Then fGroupe =
                    CType(AfficherForm(fGroupe, GetType(frmGroupe)), frmGroupe)

            Case "mnuFichierCreanceBloque"
                If Autorisation.AccesMenu(Droit.ELRETRA_ListeBlocageCreance, e.Tool, True) Then
                    fListeBlocage = CType(AfficherForm(fListeBlocage, GetType(frmListeBlocage)), 
                                          frmListeBlocage)
                    ' AfficheBlocageCreance is called on the form returned by AfficherForm, so it
                    ' has to follow the assignment above it.
                    fListeBlocage.AfficheBlocageCreance()
                End If

            Case "mnuFichierDoublon"
                ' This entry, the deleted-sheet and hidden-sheet lists below, and the maintenance
                ' tool all check the same ELRETRA_Doublon right.
                If Autorisation.AccesMenu(Droit.ELRETRA_Doublon, e.Tool, True) Then fListDoublon =
                    CType(AfficherForm(fListDoublon, GetType(frmListeDoublon)), frmListeDoublon)

            Case "mnuFichierFicheSupprime"
                If Autorisation.AccesMenu(Droit.ELRETRA_Doublon, e.Tool, True) Then fHoteListeSupprime =
                    CType(AfficherForm(fHoteListeSupprime, GetType(frmHoteListeSupprime)), frmHoteListeSupprime)

            Case "mnuFichierCache"
                If Autorisation.AccesMenu(Droit.ELRETRA_Doublon, e.Tool, True) Then fHoteListeCache =
                    CType(AfficherForm(fHoteListeCache, GetType(frmHoteListeCache)), frmHoteListeCache)

            Case "mnuFichierListeModif"
                ' The change list and the basket make no rights check, so both open for any user.
                fListeModif = CType(AfficherForm(fListeModif, GetType(frmListeModif)), frmListeModif)

            Case "mnuFichierPanier"
                fPanier = CType(AfficherForm(fPanier, GetType(frmPanier)), frmPanier)

            Case "mnuFichierOpposition"
                If Autorisation.AccesMenu(Droit.ELRETRA_Opposition, e.Tool, True) Then
                    fOpposition = CType(AfficherForm(fOpposition, GetType(frmOpposition)), frmOpposition)
                    ' Appli.Droit is set after the form is obtained, on every click, including
                    ' when fOpposition already held a form.
                    fOpposition.Appli = Appli.Droit
                End If

            Case "mnuFichierCarteRemplace"
                If Autorisation.AccesMenu(Droit.ELRETRA_CarteARemplacer, e.Tool, True) Then fCarteRemplace =
                    CType(AfficherForm(fCarteRemplace, GetType(frmCarteRemplace)), frmCarteRemplace)

            Case "mnuFichierImport"
                If Autorisation.AccesMenu(Droit.ELRETRA_Import, e.Tool, True) Then
                    ' If the import program is missing or cannot start, only the exception message
                    ' is shown and the menu stays usable.
                    Try
                        ' The arguments are the user id and the user name in double quotes, with
                        ' any quotes removed from the name so it stays one argument. For example,
                        ' id 12 and name Jo "B" give 12 "Jo B" followed by a space. The folder
                        ' comes from sCheminLocal, with "C:\VELRELIA" passed as the default.
                        Process.Start(ConfigTS.Value("sCheminLocal", "C:\VELRELIA") & "\BIN\Import.exe", _
                                      CStr(User_Id) & " """ & Replace(User_Nom, """", "") & """ ")
                    Catch ex As Exception
                        msgBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try
                End If


            Case "mnuFichierExport"
                Try
                    ' Export and backup start their programs with no arguments, unlike import, and
                    ' check no right.
                    Process.Start(ConfigTS.Value("sCheminLocal", "C:\VELRELIA") & "\BIN\Export.exe")
                Catch ex As Exception
                    msgBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

            Case "mnuFichierSauvegarder"
                Try
                    Process.Start(ConfigTS.Value("sCheminLocal", "C:\VELRELIA") & "\BIN\SauveTs.exe")
                Catch ex As Exception
                    msgBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

            Case "mnuFichierRelancer"
                ' The active child is closed first, then Application.Restart closes the
                ' application and starts a new instance of it.
                If FormActive IsNot Nothing Then FormActive.Close()
                Application.Restart()

            Case "mnuFichierVerrouiller"
                ' LockTS returns a DialogResult; only Cancel shuts the application down through
                ' FermeAppli, and any other result leaves it running.
                If LockTS(ConfigTS) = DialogResult.Cancel Then FermeAppli()

            Case "mnuFichierQuitter"
                FermeAppli()

            Case "mnuAffich"

            Case "mnuAffichRefresh"
                ' Actualiser les données de la fenêtre active
                If IsInstance(FormActive) Then FormActive.Actualiser()


            Case "mnuAffichAtteindre"

            ' Navigation, refresh and search are passed on to the active child form only when
            ' IsInstance confirms one exists; with no active form these entries do nothing.
            Case "mnuAffichAtteindreFirst"
                If IsInstance(FormActive) Then FormActive.AtteindreFirst()

            Case "mnuAffichAtteindrePrevious"
                If IsInstance(FormActive) Then FormActive.AtteindrePrevious()

            Case "mnuAffichAtteindreNext"
                If IsInstance(FormActive) Then FormActive.AtteindreNext()

            Case "mnuAffichAtteindreLast"
                If IsInstance(FormActive) Then FormActive.AtteindreLast()

            Case "mnuAffichRechercher"
                If IsInstance(FormActive) Then FormActive.Rechercher()

            Case "mnuAffichRaccourcis", "mnuBtnRaccourcis"
                Try
                    ' The shortcut bar is a separate program in the BIN folder, reached by both
                    ' the menu entry and the toolbar button.
                    Process.Start(ConfigTS.Value("sCheminLocal", "C:\VELRELIA") & "\BIN\BarreVELRELIA.exe")
                Catch ex As Exception
                    msgBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

            Case "mnuBtnEdition"
                If Autorisation.AccesMenu(Droit.ELRETRA_Edition, e.Tool, True) Then
                    ' fELRETRA is shared by the report, history and configuration entries. Each entry
                    ' calls its own Affiche method after the assignment, so that call must stay
                    ' after it.
                    fELRETRA = CType(AfficherForm(fELRETRA, GetType(frmELRETRA)), frmELRETRA)
                    fELRETRA.AfficheEdit(Edition.ELRETRA.EditionConstat)
                End If

            Case "mnuEdit"

            Case "mnuEditHote"
                ' The global edition host comes from TSGlobal, while the RIB list entry below uses
                ' a different frmHoteEdit from TSCompta, and each is kept in its own field.
                fHoteEditGlobal = CType(AfficherForm(fHoteEditGlobal, GetType(TSGlobal.frmHoteEdit)), TSGlobal.frmHoteEdit)


            Case "mnuEditEcran"
                VELRELIA.Affichage.Affichage.PrintScreen(Me)


            Case "mnuEditIndividuel"
                ' Any exception from ImprimerFicheEnCours, whatever its cause, is reported as the
                ' active window not being a host sheet, with an information icon rather than an
                ' error.
                If IsInstance(FormActive) Then
                    Try
                        'Appel l'interface fille non accessible ici
                        FormActive.ImprimerFicheEnCours()
                    Catch ex As Exception
                        msgBox.Show("Cette fonctionnalité n'est disponible que si la fenêtre active est la fiche d'un hôte (élève, commensal ...)", _
                                            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End Try
                End If

            Case "mnuEditBE"
                If Autorisation.AccesMenu(Droit.ELRETRA_BE, e.Tool, True) Then
                    ' The BE, FQE, balance, RIB list and journal entries all check the same
                    ' ELRETRA_BE right.
                    fBE = CType(AfficherForm(fBE, GetType(frmBE)), frmBE)
                End If

            Case "mnuEditFQE"
                If Autorisation.AccesMenu(Droit.ELRETRA_BE, e.Tool, True) Then
                    fFQE = CType(AfficherForm(fFQE, GetType(frmFQE)), frmFQE)
                End If

            Case "mnuEditBalance"
                If Autorisation.AccesMenu(Droit.ELRETRA_BE, e.Tool, True) Then
                    fBalance = CType(AfficherForm(fBalance, GetType(frmBalance)), frmBalance)
                End If

            Case "mnuEditListeRIB"
                If Autorisation.AccesMenu(Droit.ELRETRA_BE, e.Tool, True) Then
                    fHoteEditCompta = CType(AfficherForm(fHoteEditCompta, GetType(TSCompta.frmHoteEdit)), TSCompta.frmHoteEdit)
                End If


            Case "mnuEditJournal"
                If Autorisation.AccesMenu(Droit.ELRETRA_BE, e.Tool, True) Then
                    fJournal = CType(AfficherForm(fJournal, GetType(frmJournal)), frmJournal)
                End If

            Case "mnuEditConstat"
                If Autorisation.AccesMenu(Droit.ELRETRA_Edition, e.Tool, True) Then
                    ' The report entries below reuse the single fELRETRA field and differ only in
                    ' the Edition.ELRETRA value passed to AfficheEdit; mnuBtnEdition above is the
                    ' toolbar path to the EditionConstat case.
                    fELRETRA = CType(AfficherForm(fELRETRA, GetType(frmELRETRA)), frmELRETRA)
                    fELRETRA.AfficheEdit(Edition.ELRETRA.EditionConstat)
                End If

            Case "mnuEditAvis"
                If Autorisation.AccesMenu(Droit.ELRETRA_Edition, e.Tool, True) Then
                    fELRETRA = CType(AfficherForm(fELRETRA, GetType(frmELRETRA)), frmELRETRA)
                    fELRETRA.AfficheEdit(Edition.ELRETRA.EditionAvis)
                End If

            Case "mnuEditBourse"
                If Autorisation.AccesMenu(Droit.ELRETRA_Edition, e.Tool, True) Then
                    fELRETRA = CType(AfficherForm(fELRETRA, GetType(frmELRETRA)), frmELRETRA)
                    fELRETRA.AfficheEdit(Edition.ELRETRA.EditionBourse)
                End If

            Case "mnuEditGestFin"
                If Autorisation.AccesMenu(Droit.ELRETRA_Edition, e.Tool, True) Then
                    fELRETRA = CType(AfficherForm(fELRETRA, GetType(frmELRETRA)), frmELRETRA)
                    fELRETRA.AfficheEdit(Edition.ELRETRA.EditionGestionnaireFin)
                End If

            Case "mnuEditContentieux"
                If Autorisation.AccesMenu(Droit.ELRETRA_Edition, e.Tool, True) Then
                    fELRETRA = CType(AfficherForm(fELRETRA, GetType(frmELRETRA)), frmELRETRA)
                    fELRETRA.AfficheEdit(Edition.ELRETRA.EditionContentieux)
                End If

            Case "mnuEditSubventionVar"
                If Autorisation.AccesMenu(Droit.ELRETRA_Edition, e.Tool, True) Then
                    ' fSubventionVar is shared with mnuElretraSubventionVar, which opens the same
                    ' form without calling AfficheEdit.
                    fSubventionVar = CType(AfficherForm(fSubventionVar, GetType(frmSubventionVar)), frmSubventionVar)
                    fSubventionVar.AfficheEdit()
                End If

            Case "mnuEditEtiquette"
                ' The label form always receives a host id: -1 stays when the active form is not a
                ' host sheet, otherwise that sheet's Hote_Id replaces it.
                Dim myIdHote As Integer = -1
                If IsInstance(FormActive) AndAlso FormActive.Name = "frmHote" Then _
                    myIdHote = FormActive.Hote_Id
                fEtiquette = CType(AfficherForm(fEtiquette, GetType(frmEtiquette)), frmEtiquette)
                fEtiquette.Hote_Id = myIdHote

            Case "mnuEditReImprimer"
                ' A new Crystal viewer is created on each click and shown modally only when
                ' RePrintLastEdition returns True; otherwise nothing is displayed.
                Dim myEdit As New frmCrystal
                If myEdit.RePrintLastEdition() Then myEdit.ShowDialog()

            Case "mnuELRETRA"

            Case "mnuElretraRMO"
                If Autorisation.AccesMenu(Droit.ELRETRA_CalculPeriode, e.Tool, True) Then
                    ' This entry, the period calculation and the variable subsidies under the same
                    ' menu all require ELRETRA_CalculPeriode.
                    fSaisieMultiple = CType(AfficherForm(fSaisieMultiple, GetType(frmSaisieMultiple)), frmSaisieMultiple)
                    fSaisieMultiple.AfficheMulti()
                End If

            Case "mnuElretraAffectAvance"
                If Autorisation.AccesMenu(Droit.ELRETRA_AffectAvance, e.Tool, True) Then
                    ' myId keeps the Integer default of 0 when no host sheet is active, and the
                    ' test below then leaves the form's host ids as they are. With a sheet open
                    ' for host 42, Hote_Id and Hote_Id_Benef both become 42 before
                    ' AfficheReaffectSimple runs.
                    Dim myId As Integer
                    If IsInstance(FormActive) AndAlso FormActive.Name = "frmHote" Then _
                        myId = FormActive.Hote_Id
                    fReaffect = CType(AfficherForm(fReaffect, GetType(frmReaffect)), frmReaffect)
                    If myId <> 0 Then
                        fReaffect.Hote_Id = myId
                        fReaffect.Hote_Id_Benef = myId
                    End If
                    fReaffect.AfficheReaffectSimple()
                End If

            Case "mnuElretraCalcul"
                If Autorisation.AccesMenu(Droit.ELRETRA_CalculPeriode, e.Tool, True) Then _
                    fCalculDebutPeriode = CType(AfficherForm(fCalculDebutPeriode, GetType(frmCalculDebutPeriode)), 
                                                frmCalculDebutPeriode)

            Case "mnuElretraSubventionVar"
                If Autorisation.AccesMenu(Droit.ELRETRA_CalculPeriode, e.Tool, True) Then _
                    fSubventionVar = CType(AfficherForm(fSubventionVar, GetType(frmSubventionVar)), frmSubventionVar)

            Case "mnuElretraSupprCreance"
                If Autorisation.AccesMenu(Droit.ELRETRA_SupprCreance, e.Tool, True) Then
                    ' Blocking, deleting and unblocking run in that order. GererBlocage1Creance
                    ' takes a block on one host and period, the deletion runs, and
                    ' DebloquerCreance then releases the block by the id that GererBlocage1Creance
                    ' returned.
                    If IsInstance(FormActive) AndAlso FormActive.Name = "frmHote" Then
                        Dim myIdHote As Integer = FormActive.Hote_Id
                        Dim myIdPer As Integer = FormActive.Periode_Id
                        Dim myIdBlocage As Integer
                        myIdBlocage = VELRELIA.Global.ELRETRA.GererBlocage1Creance(myIdHote, myIdPer, _
                                                            "Suppression de la créance", True)
                        ' myIdBlocage est différent de -1 si l'utilisateur veut supprimer quand même
                        If myIdBlocage = -1 Then Exit Sub

                        ' A False result from SuppressionCreance skips the refresh but not the
                        ' unblocking that follows.
                        If SuppressionCreance(myIdHote, myIdPer, 0) Then FormActive.Actualiser()

                        ' Débloquer le frmCréance de la créance quand même créé 
                        If Not VELRELIA.Global.ELRETRA.DebloquerCreance(myIdBlocage, True) Then Exit Sub
                    End If
                End If

            Case "mnuElretraReinitHoteCreance"
                If Autorisation.AccesMenu(Droit.ELRETRA_ListeBlocageCreance, e.Tool, True) Then
                    ' Reinitialising calls InitialiserCreance on the host sheet itself and, unlike
                    ' the neighbouring entries, takes no block first.
                    If IsInstance(FormActive) AndAlso FormActive.Name = "frmHote" Then _
                        FormActive.InitialiserCreance()
                End If

            Case "mnuElretraRecalculCreance"
                If Autorisation.AccesMenu(Droit.ELRETRA_ListeBlocageCreance, e.Tool, True) Then
                    If IsInstance(FormActive) AndAlso FormActive.Name = "frmHote" Then
                        Dim myIdHote As Integer = FormActive.Hote_Id
                        Dim myIdPer As Integer = FormActive.Periode_Id
                        Dim myIdBlocage As Integer
                        myIdBlocage = VELRELIA.Global.ELRETRA.GererBlocage1Creance(myIdHote, myIdPer,
                                                               "Recalcul de la créance", True)

                        ' myIdBlocage est différent de -1 si l'utilisateur veut supprimer quand même
                        If myIdBlocage = -1 Then Exit Sub

                        ' VerifierCreance takes the period first and the host second, the reverse
                        ' of GererBlocage1Creance above; a False result shows an error, and the
                        ' block is still released afterwards.
                        If VerifierCreance(myIdPer, myIdHote) Then
                            FormActive.Actualiser()
                        Else
                            msgBox.Show("Une erreur est survenue lors du recalcul de la créance en cours", 
                                                Application.ProductName, MessageBoxButtons.OK, 
                                                MessageBoxIcon.Error)
                        End If

                        ' Débloquer le frmCréance de la créance quand même créé 
                        If Not VELRELIA.Global.ELRETRA.DebloquerCreance(myIdBlocage, True) Then Exit Sub
                    End If
                End If

            Case "mnuElretraSupprCreanceTrim"
                If Autorisation.AccesMenu(Droit.ELRETRA_SupprCreance, e.Tool, True) Then
                    If IsInstance(FormActive) AndAlso FormActive.Name = "frmHote" Then
                        Dim myIdPer As Integer = FormActive.Periode_Id
                        Dim myIdEtab As Integer = FormActive.Etab_Id
                        Dim myIdBlocage As Integer
                        ' GererBlocageCreances blocks a whole period for the sheet's establishment
                        ' rather than a single host.
                        myIdBlocage = VELRELIA.Global.ELRETRA.GererBlocageCreances(myIdPer, myIdEtab, _
                                                               "Suppression des créances d'une période", True)

                        ' myIdBlocage est différent de -1 si l'utilisateur veut supprimer quand même
                        If myIdBlocage = -1 Then Exit Sub

                        ' Here the host id is 0 and the establishment id is given, the reverse of
                        ' the single-debt entry, which passes the host id and 0 for the
                        ' establishment.
                        If SuppressionCreance(0, myIdPer, myIdEtab) Then FormActive.Actualiser()

                        ' Débloquer le frmCréance de la créance quand même créé 
                        If Not VELRELIA.Global.ELRETRA.DebloquerCreance(myIdBlocage, True) Then Exit Sub
                    End If
                End If

            Case "mnuElretraSupprConstatTrim"
                If Autorisation.AccesMenu(Droit.ELRETRA_SupprCreance, e.Tool, True) Then
                    fSupprConstatation = CType(AfficherForm(fSupprConstatation, _
                                                            GetType(frmSupprConstatation)), frmSupprConstatation)
                End If

            Case "mnuElretraVerifCalcul"
                If Autorisation.AccesMenu(Droit.ELRETRA_SupprCreance, e.Tool, True) Then
                    ' The period dialog is modal; VerifOK is read only when it closes with OK, and
                    ' a Cancel shows no message at all.
                    Dim myVerifFrm As New frmVerifCalculPeriode
                    ' Lancer l'interface de sélection de la période
                    If myVerifFrm.ShowDialog = DialogResult.OK Then
                        If myVerifFrm.VerifOK Then
                            ' Mettre à jour l'affichage
                            If IsInstance(FormActive) AndAlso FormActive.Name = "frmHote" Then FormActive.Actualiser()

                            ' Afficher un message de réussite
                            msgBox.Show("Vérification des créances de la période choisie réalisée avec succès", 
                                                Application.ProductName, MessageBoxButtons.OK, 
                                                MessageBoxIcon.Information)
                        Else
                            ' Afficher un message d'échec
                            msgBox.Show("Une erreur est survenue lors de la vérification des créances de la période choisie", 
                                                Application.ProductName, MessageBoxButtons.OK, 
                                                MessageBoxIcon.Error)
                        End If
                    End If
                End If


            Case "mnuElretraConstat"
                If Autorisation.AccesMenu(Droit.ELRETRA_Edition, e.Tool, True) Then
                    fELRETRA = CType(AfficherForm(fELRETRA, GetType(frmELRETRA)), frmELRETRA)
                    ' The history view is shown on the shared fELRETRA form by calling
                    ' AfficheHisto after the assignment, under the ELRETRA_Edition right.
                    fELRETRA.AfficheHisto()
                End If

            Case "mnuCompta"

            ' Same pattern as the advance reassignment: with no host sheet the id stays 0, and
            ' Hote_Id on the payment form is left untouched.
            Case "mnuComptaEncaissSimple", "mnuBtnEncaiss"
                If Autorisation.AccesMenu(Droit.Compta_Encaissement, e.Tool, True) Then
                    Dim myId As Integer
                    If IsInstance(FormActive) AndAlso FormActive.Name = "frmHote" Then _
                        myId = FormActive.Hote_Id
                    fEncaiss = CType(AfficherForm(fEncaiss, GetType(frmEncaiss)), frmEncaiss)
                    If myId <> 0 Then fEncaiss.Hote_Id = myId
                End If

            Case "mnuComptaValiderChqKiosk"
                If Autorisation.AccesMenu(Droit.Compta_Encaissement, e.Tool, True) Then
                    fKiosk = CType(AfficherForm(fKiosk, GetType(frmKiosk)), frmKiosk)
                    ' The cheque mode is set and the form refreshed only when the kiosk form is in
                    ' another mode, so reopening it while already in cheque mode skips the reload.
                    If fKiosk.KioskAppli <> frmKiosk.KskAppli.Cheque Then
                        fKiosk.KioskAppli = frmKiosk.KskAppli.Cheque
                        fKiosk.Actualiser()
                    End If
                End If

            Case "mnuComptaTransfert"
                If Autorisation.AccesMenu(Droit.Compta_Transfert, e.Tool, True) Then
                    Dim myId As Integer
                    If IsInstance(FormActive) AndAlso FormActive.Name = "frmHote" Then _
                        myId = FormActive.Hote_Id
                    ' The host id goes to AfficherForm together with -1 instead of being set on
                    ' the form afterwards; with no host sheet the value passed is 0.
                    fTransfertSolde = CType(AfficherForm(fTransfertSolde, GetType(frmTransfertSolde), -1, myId), 
                                            frmTransfertSolde)
                End If

            Case "mnuComptaRembours"
                If Autorisation.AccesMenu(Droit.Compta_Remboursement, e.Tool, True) Then fRemboursement =
                    CType(AfficherForm(fRemboursement, GetType(frmRemboursement)), frmRemboursement)

            Case "mnuComptaPrelevement"
                If Autorisation.AccesMenu(Droit.Compta_Prelevement, e.Tool, True) Then
                    fPrelevement = CType(AfficherForm(fPrelevement, GetType(frmPrelevement)), frmPrelevement)
                End If

            Case "mnuComptaPaiementSepare"
                If Autorisation.AccesMenu(Droit.Compta_PaiementSepare, e.Tool, True) Then
                    fPaiementSepare = CType(AfficherForm(fPaiementSepare, GetType(frmPaiementSepare)), 
                                                         frmPaiementSepare)
                End If

            Case "mnuElretraCloture"
                If Autorisation.AccesMenu(Droit.ELRETRA_Parametres, e.Tool, True) Then
                    ' Period closing sits among the accounting cases but checks
                    ' ELRETRA_Parametres.
                    fCloture = CType(AfficherForm(fCloture, GetType(frmClotureElretra)), frmClotureElretra)
                End If

            Case "mnuSpecial"

            Case "mnuSpecialCheque"
                ' Cheque reading runs directly, with no rights check and no form field.
                LectureCheque()

            Case "mnuOutil"

            Case "mnuOutilExterne"
                If Autorisation.AccesMenu(Droit.ELRETRA_Groupe, e.Tool, True) Then
                    Try
                        ' Explorer receives the Outils folder under the configured local path as
                        ' its argument, so it opens that folder in a window.
                        Process.Start("Explorer.exe", _
                                      ConfigTS.Value("sCheminLocal", "C:\VELRELIA") & "\Outils")
                    Catch ex As Exception
                        msgBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try
                End If

            Case "mnuOutilMaintenance"
                If Autorisation.AccesMenu(Droit.ELRETRA_Doublon, e.Tool, True) Then
                    ' Maintenance and options create a new modal dialog on each click instead of
                    ' keeping a form in a field.
                    Dim myMaintenance As New VELRELIA.TSMaintenance.frmMaintenance()
                    myMaintenance.ShowDialog()
                End If

            Case "mnuOutilBase"


            Case "mnuOutilCalandar"
                LinkToURL("http://www.education.gouv.fr/pid25058/le-calendrier-scolaire.html")

            Case "mnuOutilCalc"
                Try
                    Process.Start("calc.exe")
                Catch ex As Exception
                    msgBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

            Case "mnuOutilNotepad"
                Try
                    Process.Start("notepad.exe")
                Catch ex As Exception
                    msgBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

            Case "mnuOutilNote"
                fNote = CType(AfficherForm(fNote, GetType(frmNote)), frmNote)

            Case "mnuOutilOption"
                If Autorisation.AccesMenu(Droit.ELRETRA_Parametres, e.Tool, True) Then
                    Dim myOptions As New frmOptions()
                    myOptions.ShowDialog()
                End If

            Case "mnuConfig"

            Case "mnuConfigForfait"
                If Autorisation.AccesMenu(Droit.ELRETRA_Parametres, e.Tool, True) Then fForfait =
                    CType(AfficherForm(fForfait, GetType(frmForfait)), frmForfait)

            Case "mnuConfigBourses"
                If Autorisation.AccesMenu(Droit.ELRETRA_Parametres, e.Tool, True) Then
                    fBourse = CType(AfficherForm(fBourse, GetType(frmBourse)), frmBourse)
                End If

            Case "mnuConfigSubventions"
                If Autorisation.AccesMenu(Droit.ELRETRA_Parametres, e.Tool, True) Then
                    fSubvention = CType(AfficherForm(fSubvention, GetType(frmSubvention)), frmSubvention)
                    ' AfficheSubvention here and AfficheSubventionMotif further down put the one
                    ' shared fSubvention form into two different views.
                    fSubvention.AfficheSubvention()
                End If

            Case "mnuConfigPeriodes"
                If Autorisation.AccesMenu(Droit.ELRETRA_Parametres, e.Tool, True) Then fPeriode =
                    CType(AfficherForm(fPeriode, GetType(frmPeriode)), frmPeriode)

            Case "mnuConfigCategorie"
                If Autorisation.AccesMenu(Droit.ELRETRA_Parametres, e.Tool, True) Then
                    fDivision = CType(AfficherForm(fDivision, GetType(frmDivision)), frmDivision)
                    ' This is the same fDivision form that the File menu opens, switched to
                    ' categories by AfficheCategorie.
                    fDivision.AfficheCategorie()
                End If

            Case "mnuConfigMotifRO"
                If Autorisation.AccesMenu(Droit.ELRETRA_Parametres, e.Tool, True) Then fMotifRO =
                    CType(AfficherForm(fMotifRO, GetType(frmMotifRO)), frmMotifRO)

            Case "mnuConfigMotifSubvention"
                If Autorisation.AccesMenu(Droit.ELRETRA_Parametres, e.Tool, True) Then
                    fSubvention = CType(AfficherForm(fSubvention, GetType(frmSubvention)), frmSubvention)
                    fSubvention.AfficheSubventionMotif()
                End If

            Case "mnuConfigEditionPerso"
                If Autorisation.AccesMenu(Droit.ELRETRA_Edition, e.Tool, True) Then
                    fEdition = CType(AfficherForm(fEdition, GetType(frmEdition)), frmEdition)
                End If

            Case "mnuConfigStatELRETRA"
                If Autorisation.AccesMenu(Droit.ELRETRA_Parametres, e.Tool, True) Then
                    fStatELRETRA = CType(AfficherForm(fStatELRETRA, GetType(frmStatELRETRA)), frmStatELRETRA)
                    fStatELRETRA.AfficheStatELRETRA()
                End If

            Case "mnuConfigBanque"
                ' Bank and account setup check the accounting configuration right rather than an
                ' ELRETRA right.
                If Autorisation.AccesMenu(Droit.Compta_Configuration, e.Tool, True) Then _
                    fBanque = CType(AfficherForm(fBanque, GetType(frmBanque)), frmBanque)

            Case "mnuConfigCompte"
                If Autorisation.AccesMenu(Droit.Compta_Configuration, e.Tool, True) Then
                    fCompte = CType(AfficherForm(fCompte, GetType(frmCompte)), frmCompte)
                End If

            Case "mnuConfigSourceEtTypeAvance"
                If Autorisation.AccesMenu(Droit.ELRETRA_Parametres, e.Tool, True) Then
                    fELRETRA = CType(AfficherForm(fELRETRA, GetType(frmELRETRA)), frmELRETRA)
                    ' Both entries reuse fELRETRA and choose the view by the method called after
                    ' the assignment.
                    fELRETRA.AfficheConfigSource_TypeAvance()
                End If

            Case "mnuConfigCompteEtab"
                If Autorisation.AccesMenu(Droit.ELRETRA_Parametres, e.Tool, True) Then
                    fELRETRA = CType(AfficherForm(fELRETRA, GetType(frmELRETRA)), frmELRETRA)
                    fELRETRA.AfficheConfigEtab()
                End If

            Case "mnuConfigEtab"
                If Autorisation.AccesMenu(Droit.ELRETRA_Groupe, e.Tool, True) Then _
                    fEtab = CType(AfficherForm(fEtab, GetType(frmEtab)), frmEtab)

            Case "mnuConfigVacances"
                If Autorisation.AccesMenu(Droit.ELRETRA_Groupe, e.Tool, True) Then fVacances =
                    CType(AfficherForm(fVacances, GetType(frmVacances)), frmVacances)

            Case "mnuHelpVerifConfig"
                ' The configuration check opens a new modal dialog with no rights check.
                Dim myVerifFrm As New frmVerifConfig
                myVerifFrm.ShowDialog()

            Case "mnuFenetre"

            Case "mnuFenetreListe"

            Case "mnuHelp"


            Case "mnuHelpAfficherElretra"
                Try
                    ' Documents are opened by passing their path straight to Process.Start; the
                    ' catch appends the file name to the message so the failing document can be
                    ' identified.
                    Process.Start(ConfigTS.Value("sCheminLocal", "C:\VELRELIA") & 
                                  "\Doc\Droits Constatés - Guide Utilisateur.pdf")
                Catch ex As Exception
                    msgBox.Show(ex.Message & " (Droits Constatés - Guide Utilisateur.pdf)", Application.ProductName, 
                                MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

            Case "mnuHelpVideoPresentationElretra"
                Try
                    ' The path is wrapped in double quotes after the -k switch so spaces in the
                    ' configured folder stay one argument; errors in this entry use MessageBox
                    ' directly rather than msgBox.
                    Dim Chemin As String = " -k " & """" & ConfigTS.Value("sCheminLocal", "C:\VELRELIA") _
                                           & "\Demo\index_ELRETRA.htm" & """"
                    Process.Start("IEXPLORE.EXE", Chemin)
                Catch ex As Exception
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

            Case "mnuHelpSynchroHeure"
                SynchroHeure()

            Case "mnuHelpFAQ"
                Try
                    ' The FAQ file is handed to Wordpad as an argument rather than opened by its
                    ' file type.
                    Process.Start("Wordpad.exe", _
                                  ConfigTS.Value("sCheminLocal", "C:\VELRELIA") & "\Doc\Faq.rtf")
                Catch ex As Exception
                    msgBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

            Case "mnuHelpAssistance"
                Dim myForm As New frmAssistance()
                myForm.ShowDialog()

            Case "mnuHelpTeleMaintenance"
                LinkToURL("http://support.editeur.example")

            Case "mnuHelpAccesEspaceClient"
                ' uai and crec are passed to GetInfosEspaceClient and then joined, as they stand,
                ' into the query string of the client-area login address.
                Dim uai As String = ""
                Dim crec As String = ""
                Dim url As String

                ' Récupérer les informations stockées
                frmConfigGlobal.GetInfosEspaceClient(uai, crec)

                ' Composer l'URL d'accès
                url = "https://espaceclients.editeur.example/client/login?uai=" & uai & "&crec=" & crec

                ' Ouvrir l'URL dans le navigateur par défaut
                LinkToURL(url)

            Case "mnuHelpTSAssistance"
                ' This tool is found under AppDir, not under the sCheminLocal setting, and
                ' File.Exists is checked first, so a missing file shows its full path instead of
                ' an exception text.
                Dim sPath As String = AppDir & "\Outils\TSAssistance.exe"
                If File.Exists(sPath) Then
                    Process.Start(sPath)
                Else
                    MessageBox.Show($"Impossible de trouver le fichier '{sPath}'", 
                                            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If

            Case "mnuHelpEvenementSoft"
                fEventSoft = CType(AfficherForm(fEventSoft, GetType(frmEventSoft)), frmEventSoft)

            Case "mnuHelpWEB"

            Case "mnuHelpWebTS"
                LinkToURL("http://www.editeur.example")

            Case "mnuHelpWebShare"
                LinkToURL("https://sav.editeur.example/webshare/echange/")

            Case "mnuHelpFTP"
                LinkToURL("ftp://utilisateur@ftp.editeur.example")

            Case "mnuHelpSendMail"
                ' SendMailSav is called on frmAssistance itself, without creating the dialog as
                ' mnuHelpAssistance does.
                frmAssistance.SendMailSav()

            Case "mnuHelpActualite"
                LinkToURL("http://www.editeur.example/actualitesIndex.aspx")

            Case "mnuHelpHistoVersion"
                Try
                    Process.Start(ConfigTS.Value _
                                          ("sCheminLocal", "C:\VELRELIA") & 
                                  "\Doc\LorbeVo Optimum - Suivi des versions.pdf")
                Catch ex As Exception
                    MessageBox.Show(ex.Message & " (LorbeVo Optimum - Suivi des versions.pdf)", 
                                    Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

            Case "mnuHelpMajNET"
                GlobalInit.CheckUpdateDispo(" HYPER")

            Case "mnuHelpAbout"
                Dim myForm As New AboutForm("LorbeVo - Droits constatés", Application.ProductVersion)
                myForm.ShowDialog()

            Case "mnuBtnTS"
                Try
                    ' GetProcessesByName returns every running process named TS; an empty array
                    ' means the launcher is not running yet.
                    Dim myProcess() As Process = Process.GetProcessesByName("TS")
                    Dim sCommande As String = ""

                    ' Récupérer la commande pour le lanceur
                    If IsInstance(FormActive) AndAlso FormActive.Name = "frmHote" Then _
                        sCommande &= FormActive.Hote_Id & " " & FormActive.Etab_Id & " " & 
                                     FormActive.Hote_EleCom

                    ' Lancer le lanceur si besoin
                    If myProcess.Length = 0 Then
                        ' A freshly started launcher receives the user id, the quoted name and the
                        ' host command on its command line, for example 12 "Jo" 42 3 E, so no
                        ' message is needed; Exit Select then skips the activation below.
                        Process.Start(AppDir & "\bin\TS.exe", CStr(User_Id) & " """ & Replace(User_Nom, """", "") & """ " & 
                                      sCommande)
                        Exit Select
                    End If

                    ' Envoyer la consulter automatique si besoin
                    If sCommande.Length > 0 Then
                        ' The target window is found by title alone: this form's own title with
                        ' one fixed phrase swapped for another. The handle goes to
                        ' CIP.EnvoyerMessage with DEMANDE_CHARGER_HOTE followed by the same
                        ' command text.
                        Dim hwnd As Integer = FindWindow(Nothing, Me.Text.Replace("DROITS CONSTATES", 
                                                                                  "LorbeVo OPTIMUM"))
                        CIP.EnvoyerMessage(hwnd, CANAL_VELRELIA_TS_ELRETRA, 0, DEMANDE_CHARGER_HOTE & " " & sCommande, False)
                    End If

                    ' The first matching process is brought to the front by its id whether or not
                    ' a message was sent; any exception in this block is caught without showing a
                    ' message.
                    AppActivate(myProcess(0).Id)
                Catch ex As Exception
                End Try
            Case Else

        End Select

        Cursor.Current = Curseur(Curseurs.Normal)

    End Sub

End Class
