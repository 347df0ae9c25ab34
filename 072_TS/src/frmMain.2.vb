' Handles clicks on the MenuTS toolbar of the main window by switching on the key of the clicked
' tool. Most entries ask Autorisation.AccesMenu whether the user holds a given Droit right, get a
' child window from AfficherForm, store it back into a field of frmMain and then call one of its
' Affiche methods to choose a view. The other entries start helper executables, open local
' documents or web pages, or show modal dialogs that are disposed as soon as they close. The
' frmMain fields filled by AfficherForm are the state shared between entries, because several keys
' reuse one field and differ only in the view they request. A wait cursor is set before the
' dispatch and the standard cursor is put back after it.
Imports System.IO.Ports
Imports System.Threading
Imports Infragistics.Win.UltraWinToolbars

Imports VELRELIA.AssistantConfig
Imports VELRELIA.ControlsActif
Imports VELRELIA.TSCantineGeree
Imports VELRELIA.TSCollectivite
Imports VELRELIA.TSCompta
Imports VELRELIA.TSGlobal
Imports VELRELIA.TSJet
Imports VELRELIA.TSResto
Imports VELRELIA.TSAnnexe
Imports VELRELIA.TSAcces
Imports VELRELIA.TSClef
Imports VELRELIA.TSSondage
Imports VELRELIA.TSArticleAVendre
Imports VELRELIA.TSPhotocop
Imports VELRELIA.TSBail
Imports VELRELIA.TSRetard
Imports VELRELIA.TSReserv
Imports VELRELIA.TSMaintenance
Imports VELRELIA.TSEtiquette
Imports VELRELIA.Global
Imports VELRELIA.Affichage
Imports VELRELIA.Passe
Imports VELRELIA.DriverPIC
Imports VELRELIA.Web

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the action for one toolbar click. The tool key from the Infragistics event selects a
    ''' case, and most cases check a right before doing anything. Keys not listed in the Select do
    ''' nothing, and the cursor is still switched to the wait cursor and back. Nothing is returned.
    ''' Every effect goes through frmMain fields, FormActive, configuration values, external
    ''' processes or dialogs.
    ''' </summary>
    Public Sub MenuTS_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles MenuTS.ToolClick
        ' A click that arrives while the whole toolbar is disabled is ignored. The method returns
        ' before the cursor is touched, so there is nothing to restore.
        If Not (MenuTS.Enabled) Then
            Exit Sub
        End If

        ' Tools hidden through their shared properties can still raise ToolClick, for example
        ' through a shortcut. They are dropped here, also before the wait cursor is set.
        If Not e.Tool.SharedProps.Visible Then
            Exit Sub
        End If

        ' The wait cursor stays in place for the whole Select. The closing line of the method sets
        ' it back to the standard cursor once the chosen case has finished.
        System.Windows.Forms.Cursor.Current = Affichage.Curseur(Affichage.Curseurs.nsablier)

        ' Several cases list two keys, a menu entry and a toolbar button such as "mnuFichierEleve"
        ' and "mnuBtnEleve". Both then run the same code with the same right. Keys are compared as
        ' exact strings.
        Select Case e.Tool.Key
            'Menu de navigation
            Case "mnuBtnCantineGeree"
                ' This is the pattern most cases follow. AccesMenu gets the right and the clicked
                ' tool, and its result decides whether anything happens. AfficherForm gets the
                ' current field value and the form type, and whatever it returns is written back
                ' into that same field. The next click therefore hands AfficherForm the instance
                ' it returned last time.
                If Autorisation.AccesMenu(Droit.mnuModuleCantineGeree, e.Tool) Then
                    fCantineGeree = AfficherForm(fCantineGeree, GetType(frmCantineGeree))
                    ' The view method is called only after the field holds the form AfficherForm
                    ' returned, so it always acts on that instance. The configuration entry for
                    ' this module stores into the same field and calls AfficheConfig instead, and
                    ' the edit entry calls AfficheEdit.
                    fCantineGeree.AfficheAbsence()
                End If
            Case "mnuFichierEleve", "mnuBtnEleve"
                If Autorisation.AccesMenu(Droit.mnuFichierEleve, e.Tool) Then
                    ' One frmHote type serves pupils, trainees and table guests, and the TypeHote
                    ' argument tells them apart. Each kind keeps its own field, so AfficherForm is
                    ' handed a separate instance per host kind.
                    fHoteEleve = AfficherForm(fHoteEleve, GetType(frmHote), TypeHote.Eleve)
                End If
            Case "mnuFichierEleveListe"
                If Autorisation.AccesMenu(Droit.mnuFichierEleve, e.Tool) Then
                    ' The list windows follow the same scheme as the record windows, with
                    ' frmHoteListe and one field per TypeHote. They are gated by the same right as
                    ' the matching record window.
                    fHoteListeEleve = AfficherForm(fHoteListeEleve, GetType(frmHoteListe), TypeHote.Eleve)
                End If
            Case "mnuFichierStagiaire", "mnuBtnStagiaire"
                If Autorisation.AccesMenu(Droit.mnuFichierStagiaire, e.Tool) Then
                    fHoteStagiaire = AfficherForm(fHoteStagiaire, GetType(frmHote), TypeHote.Stagiaire)
                End If
            Case "mnuFichierStagiaireListe"
                If Autorisation.AccesMenu(Droit.mnuFichierStagiaire, e.Tool) Then
                    fHoteListeStagiaire = AfficherForm(fHoteListeStagiaire, GetType(frmHoteListe), TypeHote.Stagiaire)
                End If
            Case "mnuFichierCommensaux", "mnuBtnCommensaux"
                If Autorisation.AccesMenu(Droit.mnuFichierCommensaux, e.Tool) Then
                    fHoteCommensal = AfficherForm(fHoteCommensal, GetType(frmHote), TypeHote.Commensal)
                End If
            Case "mnuFichierCommensauxListe"
                If Autorisation.AccesMenu(Droit.mnuFichierCommensaux, e.Tool) Then
                    fHoteListeCommensal = AfficherForm(fHoteListeCommensal, GetType(frmHoteListe), TypeHote.Commensal)
                End If
            Case "mnuFichierDivision", "mnuBtnDivision"
                If Autorisation.AccesMenu(Droit.mnuFichierDivision, e.Tool) Then
                    fDivision = AfficherForm(fDivision, GetType(frmDivision))
                End If
            Case "mnuFichierGroupe"
                If Autorisation.AccesMenu(Droit.mnuFichierGroupe, e.Tool) Then
                    fGroupe = AfficherForm(fGroupe, GetType(frmGroupe))
                End If
            Case "mnuFichierJET", "mnuBtnJET"
                If Autorisation.AccesMenu(Droit.mnuFichierJET, e.Tool) Then
                    ' fJet is shared by three entries: this one, the edit entry, which calls
                    ' AfficheEdit, and the configuration entry, which calls AfficheConfig. The
                    ' view this entry shows is whatever AfficherForm leaves on screen.
                    fJet = AfficherForm(fJet, GetType(frmJet))
                End If
            Case "mnuHistoResto"
                If Autorisation.AccesMenu(Droit.mnuHistoResto, e.Tool) Then
                    ' fSelf is passed to AfficherForm by five entries: this history entry, the
                    ' meal edit entry, the multiple manual debit entry, the module button and the
                    ' configuration entry. Each one picks its view by the method it calls
                    ' afterwards.
                    fSelf = AfficherForm(fSelf, GetType(frmSelf))
                    fSelf.AfficheHisto()
                End If
            Case "mnuHistoCafet"
                If Autorisation.AccesMenu(Droit.mnuHistoCafet, e.Tool) Then
                    ' fCafet is reused by the history, edit, module and configuration entries.
                    ' This entry asks for the history view.
                    fCafet = AfficherForm(fCafet, GetType(frmCafet))
                    fCafet.AfficheHisto()
                End If
            Case "mnuHistoRetard"
                If Autorisation.AccesMenu(Droit.mnuHistoRetard, e.Tool) Then
                    ' fRetard is shared in the same way by history, edit, module and configuration
                    ' entries.
                    fRetard = AfficherForm(fRetard, GetType(frmRetard))
                    fRetard.AfficheHisto()
                End If
            Case "mnuHistoAcces"
                If Autorisation.AccesMenu(Droit.mnuHistoAcces, e.Tool) Then
                    ' fAcces is shared by the history, edit, module and configuration entries of
                    ' the access module.
                    fAcces = AfficherForm(fAcces, GetType(frmAcces))
                    fAcces.AfficheHisto()
                End If
            Case "mnuFichierDoublon"
                If Autorisation.AccesMenu(Droit.mnuFichierDoublon, e.Tool) Then
                    ' The duplicates list, and the deleted, hidden and blocked host lists below
                    ' it, each have their own right and field. None of them calls a view method
                    ' after AfficherForm.
                    fListDoublon = AfficherForm(fListDoublon, GetType(frmListeDoublon))
                End If
            Case "mnuFichierFicheSupprime"
                If Autorisation.AccesMenu(Droit.mnuFichierFicheSupprime, e.Tool) Then
                    fHoteListeSupprime = AfficherForm(fHoteListeSupprime, GetType(frmHoteListeSupprime))
                End If
            Case "mnuFichierFicheCache"
                If Autorisation.AccesMenu(Droit.mnuFichierFicheCache, e.Tool) Then
                    fHoteListeCache = AfficherForm(fHoteListeCache, GetType(frmHoteListeCache))
                End If
            Case "mnuFichierFicheBloque"
                If Autorisation.AccesMenu(Droit.mnuFichierFicheBloque, e.Tool) Then
                    fHoteListeBloque = AfficherForm(fHoteListeBloque, GetType(frmHoteListeBloque))
                End If
            Case "mnuFichierPanier"
                ' The basket window is gated by the mnuFichierMail right, not by a right named
                ' after the basket.
                If Autorisation.AccesMenu(Droit.mnuFichierMail, e.Tool) Then
                    fPanier = AfficherForm(fPanier, GetType(frmPanier))
                End If
            Case "mnuFichierListeModif"
                If Autorisation.AccesMenu(Droit.mnuFichierListeModif, e.Tool) Then
                    fListeModif = AfficherForm(fListeModif, GetType(frmListeModif))
                End If
            Case "mnuFichierRecapPlageHoraire"
                ' The recap opens when the user has any access level other than "aucun" on either
                ' of two rights, mnuAcces or mnuConfigCarteRepas. For example, "aucun" on mnuAcces
                ' with any other level on mnuConfigCarteRepas still opens it. Only when both are
                ' "aucun" does the first branch run.
                If Autorisation.TypeAcces(Droit.mnuAcces) = TypeAcces.aucun AndAlso _
                        Autorisation.TypeAcces(Droit.mnuConfigCarteRepas) = TypeAcces.aucun Then
                    ' The Boolean result of AccesMenu is discarded here. This branch runs only
                    ' when both rights are "aucun", so the recap window is never opened on this
                    ' path, whatever AccesMenu does with the tool.
                    Autorisation.AccesMenu(Droit.mnuAcces, e.Tool)
                Else
                    ' The field is shared with the time-range configuration entry. That entry
                    ' opens frmPlageHoraire without a view call, while this one asks for the recap
                    ' view.
                    fPlageHoraire = AfficherForm(fPlageHoraire, GetType(frmPlageHoraire))
                    fPlageHoraire.AfficheRecapPlageHoraire()
                End If
            Case "mnuFichierStat"
                If Autorisation.AccesMenu(Droit.mnuFichierStat, e.Tool) Then
                    fStat = AfficherForm(fStat, GetType(frmStat))
                End If
            Case "mnuFichierMajoration"
                If Autorisation.AccesMenu(Droit.mnuFichierMajoration, e.Tool) Then
                    fMajorationGestion = AfficherForm(fMajorationGestion, GetType(frmMajorationGestion))
                End If
            Case "mnuFichierMessage"
                If Autorisation.AccesMenu(Droit.mnuFichierMessage, e.Tool) Then
                    fMessage = AfficherForm(fMessage, GetType(frmMessage))
                End If
            Case "mnuFichierOpposition"
                If Autorisation.AccesMenu(Droit.mnuFichierOpposition, e.Tool) Then
                    fOpposition = AfficherForm(fOpposition, GetType(frmOpposition))
                End If
            Case "mnuFichierCarteRemplace"
                If Autorisation.AccesMenu(Droit.mnuFichierCarteRemplace, e.Tool) Then
                    fCarteRemplace = AfficherForm(fCarteRemplace, GetType(frmCarteRemplace))
                End If
            Case "mnuFichierQuota"
                If Autorisation.AccesMenu(Droit.mnuFichierQuota, e.Tool) Then
                    fQuota = AfficherForm(fQuota, GetType(frmQuota))
                End If
            Case "mnuFichierImport"
                If Autorisation.AccesMenu(Droit.mnuFichierImport, e.Tool) Then
                    ' Errors raised by Process.Start, such as a missing executable, are caught and
                    ' shown in a stop message box instead of leaving the handler.
                    Try
                        ' The executable is looked up under the configured local folder, which
                        ' defaults to C:\VELRELIA when sCheminLocal is absent. The arguments are
                        ' the user id, a space, the user name in double quotes and a trailing
                        ' space. For example, user 12 named ADMIN gives: 12 "ADMIN" followed by a
                        ' space.
                        Process.Start(Variables.ConfigTS.Value("sCheminLocal", "C:\VELRELIA") & "\BIN\Import.exe", Variables.User_Id & " """ & Variables.User_Nom & """ ")
                    Catch ex As Exception
                        MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    End Try
                End If
            Case "mnuFichierExport"
                If Autorisation.AccesMenu(Droit.mnuFichierExport, e.Tool) Then
                    Try
                        ' The export tool is started with no arguments, so it receives neither the
                        ' user id nor the user name.
                        Process.Start(Variables.ConfigTS.Value("sCheminLocal", "C:\VELRELIA") & "\BIN\Export.exe")
                    Catch ex As Exception
                        MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    End Try
                End If
            Case "mnuFichierSauvegarder"
                If Autorisation.AccesMenu(Droit.mnuFichierSauvegarder, e.Tool) Then
                    Try
                        ' The backup tool is started from the same BIN folder and also gets no
                        ' arguments. Its right, mnuFichierSauvegarder, also gates several entries
                        ' in the tools menu.
                        Process.Start(Variables.ConfigTS.Value("sCheminLocal", "C:\VELRELIA") & "\BIN\SauveTs.exe")
                    Catch ex As Exception
                        MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    End Try
                End If
            Case "mnuFichierChangeUser"
                ' Changing the user is not gated by any right here.
                ChangeUser()
            Case "mnuFichierRelancer"
                ' Child windows are closed first, then the active form if one is set.
                ' Application.Restart comes last, so those windows close before the process is
                ' restarted.
                FermeForm()
                If Not (FormActive Is Nothing) Then
                    FormActive.Close()
                End If
                Application.Restart()
            Case "mnuFichierVerrouiller"
                ' The glass form is shown without blocking over this window before the lock prompt
                ' appears, and it stays up while LockTS waits.
                Dim f As New VELRELIA.Message.FormGlass(Me)
                f.Show()
                ' Cancel on the lock prompt closes the application. Any other result just unlocks.
                If Passe.LockTS(Variables.ConfigTS) = DialogResult.Cancel Then
                    FermeAppli()
                End If
                ' The overlay is closed and disposed on both paths, including after FermeAppli has
                ' returned.
                f.Close()
                f.Dispose()
            Case "mnuFichierQuitter"
                ' The end screen is shown without blocking, so FermeAppli runs at once while it is
                ' still displayed.
                Dim f As New VELRELIA.Forms.frmEndScreen
                f.Show()
                FermeAppli()

                'image de l'éditique
            Case "mnuEditHote"
                If Autorisation.AccesMenu(Droit.mnuFichierEleve, e.Tool) Then
                    ' The type is fully qualified because two types named frmHoteEdit are
                    ' reachable through the imported namespaces. This one, from TSGlobal, goes
                    ' into fHoteEditGlobal. The TSCompta one goes into fHoteEditCompta under the
                    ' RIB list entry.
                    fHoteEditGlobal = AfficherForm(fHoteEditGlobal, GetType(VELRELIA.TSGlobal.frmHoteEdit))
                End If
            Case "mnuEditEcran"
                ' The screen print is not gated by a right and gets this main window as its
                ' argument.
                Affichage.PrintScreen(Me)
            Case "mnuEditIndividuel"
                If Autorisation.AccesMenu(Droit.mnuFichierEleve, e.Tool) Then
                    Try
                        ' When there is no active form, an exception is thrown on purpose so that
                        ' this case reaches the same message box as a failure in
                        ' ImprimerFicheEnCours. Any exception from the print call is likewise
                        ' reported as "only available on a host record".
                        If Affichage.IsInstance(FormActive) Then
                            FormActive.ImprimerFicheEnCours()
                        Else
                            Throw New Exception
                        End If
                    Catch ex As Exception
                        MessageBox.Show("Cette fonctionnalité n'est disponible que si la fenêtre active est la fiche d'un hôte (élève, commensal ...)", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End Try
                End If
            Case "mnuEditAvis"
                ' mnuEditCompta gates many of the accounting printouts in this group, among them
                ' notices, balance, journal and RIB list, as well as the lease, consumption and
                ' managed-canteen edit entries further down.
                If Autorisation.AccesMenu(Droit.mnuEditCompta, e.Tool) Then
                    fAvis = AfficherForm(fAvis, GetType(frmAvis))
                End If
            Case "mnuEditBE"
                If Autorisation.AccesMenu(Droit.mnuEditCompta, e.Tool) Then
                    fBE = AfficherForm(fBE, GetType(frmBE))
                End If
            Case "mnuEditFQE"
                If Autorisation.AccesMenu(Droit.mnuEditCompta, e.Tool) Then
                    fFQE = AfficherForm(fFQE, GetType(frmFQE))
                End If
            Case "mnuEditBalance"
                If Autorisation.AccesMenu(Droit.mnuEditCompta, e.Tool) Then
                    fBalance = AfficherForm(fBalance, GetType(frmBalance))
                End If
            Case "mnuEditListeRIB"
                If Autorisation.AccesMenu(Droit.mnuEditCompta, e.Tool) Then
                    ' fHoteEditCompta holds the TSCompta variant of frmHoteEdit, kept apart from
                    ' the TSGlobal variant used by the host edit entry.
                    fHoteEditCompta = AfficherForm(fHoteEditCompta, GetType(VELRELIA.TSCompta.frmHoteEdit))
                End If
            Case "mnuEditJournal"
                If Autorisation.AccesMenu(Droit.mnuEditCompta, e.Tool) Then
                    fJournal = AfficherForm(fJournal, GetType(frmJournal))
                End If
            Case "mnuEditRepas"
                If Autorisation.AccesMenu(Droit.mnuEditResto, e.Tool) Then
                    fSelf = AfficherForm(fSelf, GetType(frmSelf))
                    ' This entry shares fSelf with the history entries and asks for its edit view.
                    ' It is gated by mnuEditResto, while the self-service module entry uses
                    ' mnuModuleSelf.
                    fSelf.AfficheEdit()
                End If
            Case "mnuEditCafet"
                If Autorisation.AccesMenu(Droit.mnuEditCafet, e.Tool) Then
                    fCafet = AfficherForm(fCafet, GetType(frmCafet))
                    fCafet.AfficheEdit()
                End If
            Case "mnuEditReserv"
                If Autorisation.AccesMenu(Droit.mnuEditReserv, e.Tool) Then
                    fReserv = AfficherForm(fReserv, GetType(frmReserv))
                    ' fReserv is shared by this edit entry, the reservation module button and the
                    ' reservation configuration entry.
                    fReserv.AfficheEdit()
                End If
            Case "mnuEditAide"
                If Autorisation.AccesMenu(Droit.mnuEditAide, e.Tool) Then
                    fAide = AfficherForm(fAide, GetType(frmAide))
                    fAide.AfficheEdit()
                End If
            Case "mnuEditRetard"
                If Autorisation.AccesMenu(Droit.mnuEditRetard, e.Tool) Then
                    fRetard = AfficherForm(fRetard, GetType(frmRetard))
                    fRetard.AfficheEdit()
                End If
            Case "mnuEditAcces"
                If Autorisation.AccesMenu(Droit.mnuEditAcces, e.Tool) Then
                    fAcces = AfficherForm(fAcces, GetType(frmAcces))
                    fAcces.AfficheEdit()
                End If
            Case "mnuEditGestClef"
                If Autorisation.AccesMenu(Droit.mnuEditGestClef, e.Tool) Then
                    fClef = AfficherForm(fClef, GetType(frmClef))
                    fClef.AfficheEdit()
                End If
            Case "mnuEditPhotocop"
                If Autorisation.AccesMenu(Droit.mnuEditPhotocop, e.Tool) Then
                    fPhotocop = AfficherForm(fPhotocop, GetType(frmPhotocop))
                    fPhotocop.AfficheEdit()
                End If
            Case "mnuEditBail"
                If Autorisation.AccesMenu(Droit.mnuEditCompta, e.Tool) Then
                    ' The lease edit view is gated by the accounting edit right. The lease module
                    ' uses mnuModuleBail, and the lease configuration uses mnuConfigBail.
                    fBail = AfficherForm(fBail, GetType(frmBail))
                    fBail.AfficheEdit()
                End If
            Case "mnuEditSondage"
                If Autorisation.AccesMenu(Droit.mnuEditSondage, e.Tool) Then
                    fSondage = AfficherForm(fSondage, GetType(frmSondage))
                    fSondage.AfficheEdit()
                End If
            Case "mnuEditArticleAVendre"
                If Autorisation.AccesMenu(Droit.mnuEditArticleAVendre, e.Tool) Then
                    fArticleAVendre = AfficherForm(fArticleAVendre, GetType(frmArticleAVendre))
                    ' fArticleAVendre is shared by edit, module and configuration entries. Only
                    ' this one calls AfficheEdit.
                    fArticleAVendre.AfficheEdit()
                End If
            Case "mnuEditConsommation"
                If Autorisation.AccesMenu(Droit.mnuEditCompta, e.Tool) Then
                    fConsommation = AfficherForm(fConsommation, GetType(frmConsommation))
                End If
            Case "mnuEditJet"
                If Autorisation.AccesMenu(Droit.mnuEditJET, e.Tool) Then
                    fJet = AfficherForm(fJet, GetType(frmJet))
                    fJet.AfficheEdit()
                End If
            Case "mnuEditCantineGeree"
                If Autorisation.AccesMenu(Droit.mnuEditCompta, e.Tool) Then
                    fCantineGeree = AfficherForm(fCantineGeree, GetType(frmCantineGeree))
                    ' The managed-canteen edit view is also gated by mnuEditCompta. The navigation
                    ' button for the same form uses mnuModuleCantineGeree and asks for
                    ' AfficheAbsence instead.
                    fCantineGeree.AfficheEdit()
                End If
            Case "mnuEditCollectiviteValraZo"
                If Autorisation.AccesMenu(Droit.mnuCollectiviteValraZo, e.Tool) Then
                    fCollectivite = AfficherForm(fCollectivite, GetType(frmCollectivite))
                    ' fCollectivite serves more than one specificity. The enumeration value passed
                    ' to the view method tells the form which one to show, here in its edit view.
                    fCollectivite.AfficheEdit(CollectiviteSpecificite.CollectiviteValraZo)
                End If
            Case "mnuEditEtiquette"
                If Autorisation.AccesMenu(Droit.mnuEditEcran, e.Tool) Then
                    ' -1 means "no host". It is kept only when the active form is not a record
                    ' named "frmHote". The check compares the form's Name with a string, so a
                    ' renamed host form would never pass it.
                    Dim IdHote As Integer = -1
                    If Affichage.IsInstance(FormActive) AndAlso FormActive.Name = "frmHote" Then
                        IdHote = FormActive.Hote_Id
                    End If
                    fEtiquette = AfficherForm(fEtiquette, GetType(frmEtiquette))
                    ' Hote_Id is assigned on every click after the form is obtained. A label
                    ' window left on one host is reset to -1 when the entry is used without a host
                    ' record in front.
                    fEtiquette.Hote_Id = IdHote
                End If

            Case "mnuEditPhoto"
                If Autorisation.AccesMenu(Droit.mnuEditEcran, e.Tool) Then
                    fPhoto = AfficherForm(fPhoto, GetType(frmPhoto))
                    ' fPhoto is shared with the photo assignment and photo reset entries. This one
                    ' asks for the trombinoscope view.
                    fPhoto.AfficheTrombinoscope()
                End If
            Case "mnuEditReImprimer"
                Dim rp As New VELRELIA.Crystal.frmCrystal
                ' RePrintLastEdition decides whether anything is shown. Only when it returns True
                ' is the report window opened modally and then disposed.
                If rp.RePrintLastEdition() Then
                    rp.ShowDialog()
                    rp.Dispose()
                    rp = Nothing
                End If

                'Navigation
            Case "mnuAffichRefresh"
                ' Refreshing is delegated to RefreshActiveForm. Several entries in the special
                ' menu also call it after their dialog closes.
                Me.RefreshActiveForm()
            Case "mnuAffichAtteindreFirst"
                ' The four record navigation entries and the search entry act only on FormActive,
                ' and only when IsInstance reports an instance. Otherwise the click has no effect.
                If Affichage.IsInstance(FormActive) Then
                    FormActive.AtteindreFirst()
                End If
            Case "mnuAffichAtteindrePrevious"
                If Affichage.IsInstance(FormActive) Then
                    FormActive.AtteindrePrevious()
                End If
            Case "mnuAffichAtteindreNext"
                If Affichage.IsInstance(FormActive) Then
                    FormActive.AtteindreNext()
                End If
            Case "mnuAffichAtteindreLast"
                If Affichage.IsInstance(FormActive) Then
                    FormActive.AtteindreLast()
                End If
            Case "mnuAffichRechercher"
                If Affichage.IsInstance(FormActive) Then
                    FormActive.Rechercher()
                End If
            Case "mnuAffichRaccourcis", "mnuBtnRaccourcis"
                Try
                    ' The shortcut bar executable is started with no right check and no arguments.
                    Process.Start(Variables.ConfigTS.Value("sCheminLocal", "C:\VELRELIA") & "\BIN\BarreVELRELIA.exe")
                Catch ex As Exception
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Try

                'caisse
            Case "mnuComptaEncaissSimple", "mnuBtnEncaiss"
                If Autorisation.AccesMenu(Droit.mnuComptaEncaiss, e.Tool) Then
                    ' The host id defaults to 0 here, not -1 as in the label entry. It is copied
                    ' from the active form only when that form is named "frmHote".
                    Dim idHote As Integer
                    If Affichage.IsInstance(FormActive) AndAlso FormActive.Name = "frmHote" Then
                        idHote = FormActive.Hote_Id
                    End If
                    fEncaiss = AfficherForm(fEncaiss, GetType(frmEncaiss))
                    ' Hote_Id is set only for a non-zero id. When the cash window is opened
                    ' without a host record in front, it keeps whatever host it had before.
                    If idHote <> 0 Then
                        fEncaiss.Hote_Id = idHote
                    End If
                End If
            Case "mnuComptaEncaissGroupe"
                If Autorisation.AccesMenu(Droit.mnuComptaEncaiss, e.Tool) Then
                    fEncaissGroupe = AfficherForm(fEncaissGroupe, GetType(frmEncaissGroupe))
                End If
            Case "mnuComptaValiderChqKiosk"
                If Autorisation.AccesMenu(Droit.mnuComptaEncaiss, e.Tool) Then
                    fKiosk = AfficherForm(fKiosk, GetType(frmKiosk))
                    ' The kiosk form receives its mode after AfficherForm. This entry selects the
                    ' accounting mode, while the module and configuration entries call
                    ' AfficheTransaction and AfficheConfig on the same fKiosk field.
                    fKiosk.KioskAppli = frmKiosk.KskAppli.appliCompta
                End If
            Case "mnuComptaPaiementInternet"
                If Autorisation.AccesMenu(Droit.mnuComptaEncaiss, e.Tool) Then
                    fPaiementInternet = AfficherForm(fPaiementInternet, GetType(frmPaiementInternet))
                End If
            Case "mnuComptaTransfert"
                If Autorisation.AccesMenu(Droit.mnuComptaTransfert, e.Tool) Then
                    Dim idHote As Integer
                    If Affichage.IsInstance(FormActive) AndAlso FormActive.Name = "frmHote" Then
                        idHote = FormActive.Hote_Id
                    End If
                    ' The transfer form gets TypeHote.Inconnu and the host id as extra
                    ' AfficherForm arguments. The id is 0 when no host record is active.
                    fTransfertSolde = AfficherForm(fTransfertSolde, GetType(frmTransfertSolde), TypeHote.Inconnu, idHote)

                End If
            Case "mnuComptaFacture"
                If Autorisation.AccesMenu(Droit.mnuComptaFacture, e.Tool) Then
                    fFacture = AfficherForm(fFacture, GetType(frmFacture))
                End If
            Case "mnuComptaFactureCharlemagne"
                If Autorisation.AccesMenu(Droit.mnuComptaFacture, e.Tool) Then
                    ' This variant invoice window shares the mnuComptaFacture right with the
                    ' standard invoice window but has its own field.
                    fFactureCharlemagne = AfficherForm(fFactureCharlemagne, GetType(frmFactureCharlemagne))
                End If
            Case "mnuComptaRembours"
                If Autorisation.AccesMenu(Droit.mnuComptaRembours, e.Tool) Then
                    fRemboursement = AfficherForm(fRemboursement, GetType(frmRemboursement))
                End If
            Case "mnuComptaPrelevement"
                If Autorisation.AccesMenu(Droit.mnuComptaPrelevement, e.Tool) Then
                    fPrelevement = AfficherForm(fPrelevement, GetType(frmPrelevement))
                    ' The direct debit form is told to run in its "unique" mode right after it is
                    ' obtained.
                    fPrelevement.PrelevementAppli = frmPrelevement.PrelevAppli.unique
                End If
            Case "mnuComptaCorrectif"
                If Autorisation.AccesMenu(Droit.mnuComptaEncaiss, e.Tool) Then
                    ' Corrections, account situation and closing are all gated by the cash entry
                    ' right, mnuComptaEncaiss.
                    fComptaCorrectif = AfficherForm(fComptaCorrectif, GetType(frmCorrectif))
                End If
            Case "mnuComptaSituation"
                If Autorisation.AccesMenu(Droit.mnuComptaEncaiss, e.Tool) Then
                    fSituation = AfficherForm(fSituation, GetType(frmSituation))
                End If
            Case "mnuComptaCloture"
                If Autorisation.AccesMenu(Droit.mnuComptaEncaiss, e.Tool) Then
                    fCloture = AfficherForm(fCloture, GetType(frmCloture))
                End If

                'Menu outil
            Case "mnuOutilExterne"
                If Autorisation.AccesMenu(Droit.mnuAdministration, e.Tool) Then
                    Try
                        ' The Windows shell opens the Outils subfolder of the configured local
                        ' folder in Explorer. This requires the administration right.
                        Process.Start("Explorer.exe", Variables.ConfigTS.Value("sCheminLocal", "C:\VELRELIA") & "\Outils")
                    Catch ex As Exception
                        MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    End Try
                End If
            Case "mnuOutilCalc"
                Try
                    ' The calculator and Notepad entries start the Windows programs by name, with
                    ' no right check.
                    Process.Start("calc.exe")
                Catch ex As Exception
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Try
            Case "mnuOutilNotepad"
                Try
                    Process.Start("notepad.exe")
                Catch ex As Exception
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Try
            Case "mnuOutilCalandar"
                ' The school calendar link is opened without a Try block, unlike the holiday
                ' instruction links further down.
                Call Internet.LinkToURL("http://www.education.gouv.fr/pid25058/le-calendrier-scolaire.html")
            Case "mnuOutilPlannifTache"
                If Autorisation.AccesMenu(Droit.mnuFichierSauvegarder, e.Tool) Then
                    Try
                        ' The task scheduler tool is gated by the backup right, as are the message
                        ' sending, central data refresh and maintenance entries below.
                        Process.Start(Variables.ConfigTS.Value("sCheminLocal", "C:\VELRELIA") & "\BIN\Task.exe")
                    Catch ex As Exception
                        MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    End Try
                End If
            Case "mnuOutilNote"
                ' The notes window is opened without any right check.
                fNote = AfficherForm(fNote, GetType(frmNote))
            Case "mnuOutilSendMessage"
                If Autorisation.AccesMenu(Droit.mnuFichierSauvegarder, e.Tool) Then
                    Dim rp As New frmSendMessage
                    ' A form shown with ShowDialog is not disposed when it closes, so each modal
                    ' dialog in this method is disposed explicitly and its variable cleared.
                    rp.ShowDialog()
                    rp.Dispose()
                    rp = Nothing
                End If
            Case "mnuOutilRefreshDataCentrale"
                If Autorisation.AccesMenu(Droit.mnuFichierSauvegarder, e.Tool) Then
                    ' Refreshing the central data is delegated to RefreshDataCentrale on this
                    ' form, behind the backup right.
                    Me.RefreshDataCentrale()
                End If
            Case "mnuOutilOption"
                If Autorisation.AccesMenu(Droit.mnuAdministration, e.Tool) Then
                    ' Any exception while the options dialog is built or shown is swallowed, and
                    ' the user sees nothing.
                    Try
                        Dim fOpt As New frmOptions
                        fOpt.ShowDialog()
                        fOpt.Dispose()
                        fOpt = Nothing
                    Catch
                    End Try
                End If
            Case "mnuOutilMaintenance"
                If Autorisation.AccesMenu(Droit.mnuFichierSauvegarder, e.Tool) Then
                    Dim fMnt As New frmMaintenance
                    fMnt.ShowDialog()
                    fMnt.Dispose()
                    fMnt = Nothing
                End If
            Case "mnuOutilRecap"
                Try
                    Process.Start(Variables.ConfigTS.Value("sCheminLocal", "C:\VELRELIA") & "\BIN\RecapInstall.exe")
                Catch ex As Exception
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Try

                'Module
            Case "mnuSpecialTransfertRepas"
                If Autorisation.AccesMenu(Droit.mnuHistoResto, e.Tool) Then
                    Dim fTransfert As New frmTransfertRepas
                    ' The transfer dialog is modal, so RefreshActiveForm runs only after it
                    ' closes. The active window then reflects any meals it moved. The move,
                    ' unconsumed-reservation and portable-reader entries follow the same order.
                    fTransfert.ShowDialog()
                    fTransfert.Dispose()
                    fTransfert = Nothing
                    Me.RefreshActiveForm()
                End If
            Case "mnuSpecialDeplacerRepas"
                If Autorisation.AccesMenu(Droit.mnuHistoResto, e.Tool) Then
                    Dim fDepmt As New frmDeplaceRepas
                    fDepmt.ShowDialog()
                    fDepmt.Dispose()
                    fDepmt = Nothing
                    Me.RefreshActiveForm()
                End If
            Case "mnuSpecialDebitManuelMultiple"
                If Autorisation.AccesMenu(Droit.mnuHistoResto, e.Tool) Then
                    fSelf = AfficherForm(fSelf, GetType(frmSelf))
                    ' The manual multiple-debit entry reuses the self-service history view and
                    ' passes True to switch it into that mode.
                    fSelf.AfficheHisto(True)
                End If
            Case "mnuSpecialDeplacerReserv"
                ' Moving reservations is gated by mnuHistoReserv, while the neighbouring meal
                ' entries use mnuHistoResto.
                If Autorisation.AccesMenu(Droit.mnuHistoReserv, e.Tool) Then
                    Dim fDepmt As New frmDeplaceReserv
                    fDepmt.ShowDialog()
                    fDepmt.Dispose()
                    fDepmt = Nothing
                    Me.RefreshActiveForm()
                End If
            Case "mnuSpecialDebitReservNonConso"
                If Autorisation.AccesMenu(Droit.mnuHistoResto, e.Tool) Then
                    Dim fDb As New frmDebitReservNonConso
                    fDb.ShowDialog()
                    fDb.Dispose()
                    fDb = Nothing
                    Me.RefreshActiveForm()
                End If
            Case "mnuSpecialPrepaRepas"
                ' Meal preparation is called with no right check here, unlike meal reception
                ' below.
                Me.PrepaRepas()
            Case "mnuSpecialRecepRepas"
                If Autorisation.AccesMenu(Droit.mnuHistoResto, e.Tool) Then
                    ' Reception runs first and the refresh after it, so the active window shows
                    ' what was received.
                    Me.RecepRepas()
                    Me.RefreshActiveForm()
                End If
            Case "mnuSpecialRecepRepasPointage"
                If Autorisation.AccesMenu(Droit.mnuHistoResto, e.Tool) Then
                    Me.RecepRepasPointage()
                    Me.RefreshActiveForm()
                End If
            Case "mnuSpecialGenererPasse"
                If Autorisation.AccesMenu(Droit.mnuAdministration, e.Tool) Then
                    Try
                        ' These two helpers are located under Variables.AppDir, not under the
                        ' sCheminLocal folder used elsewhere. The pass generator gets "-u"
                        ' followed by the user id, for example "-u 12".
                        Process.Start(Variables.AppDir & "\Bin\GenererPasse.exe", "-u " & Variables.User_Id)
                    Catch ex As Exception
                        MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    End Try
                End If
            Case "mnuSpecialTransfertMenuKiosk"
                If Autorisation.AccesMenu(Droit.mnuAdministration, e.Tool) Then
                    Try
                        Process.Start(Variables.AppDir & "\Bin\SendFile.exe")
                    Catch ex As Exception
                        MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    End Try
                End If

                'Paramétrage hard
            Case "mnuSpecialAbsentMoliere"
                If Autorisation.AccesMenu(Droit.mnuHistoResto, e.Tool) Then
                    ' The form is requested with Nothing and the result is discarded. No field
                    ' keeps the instance, so every click hands AfficherForm Nothing.
                    AfficherForm(Nothing, GetType(frmAbsentMoliere))
                End If
            Case "mnuSpecialLecteurPortable"
                If Autorisation.AccesMenu(Droit.mnuHistoResto, e.Tool) Then
                    Dim fLect As New frmLecteurPortable()
                    fLect.ShowDialog()
                    fLect.Dispose()
                    fLect = Nothing
                    Me.RefreshActiveForm()
                End If
            Case "mnuSpecialCheque"
                ' Cheque reading is delegated to LectureCheque with no right check in this case.
                Me.LectureCheque()
            Case "mnuSpecialPDA"
                If Autorisation.AccesMenu(Droit.mnuHistoResto, e.Tool) Then
                    Dim f As New frmPDA()
                    ' The flag is switched on when it is still False and
                    ' IsOutilSynchronisationInstalle reports False. If it is already True, or the
                    ' tool is reported installed, the configuration is left as it is. The change
                    ' is made before the dialog opens, so the dialog sees the new value.
                    If Not Variables.ConfigTS.Value("bUseAndroid", False) AndAlso Not f.IsOutilSynchronisationInstalle Then
                        Variables.ConfigTS.SetValue("bUseAndroid", True)
                    End If
                    f.ShowDialog()
                    f.Dispose()
                    f = Nothing
                End If
            Case "mnuSpecialCharlemagne"
                If Autorisation.AccesMenu(Droit.mnuAdministration, e.Tool) Then
                    ' The configuration form is built with False as its constructor argument.
                    Dim fPrm As New frmConfigCharlemagne(False)
                    fPrm.ShowDialog()
                    fPrm.Dispose()
                    fPrm = Nothing
                End If
            Case "mnuSpecialOmtLvs"
                If Autorisation.AccesMenu(Droit.mnuAdministration, e.Tool) Then
                    Dim fPrm As New frmConfigOmt
                    fPrm.ShowDialog()
                    fPrm.Dispose()
                    fPrm = Nothing
                End If
            Case "mnuSpecialAttribCarte"
                If Autorisation.AccesMenu(Droit.mnuFichierCarteAttrib, e.Tool) Then
                    fCarte = AfficherForm(fCarte, GetType(frmCarte))
                End If
            Case "mnuSpecialRazCarte"
                If Autorisation.AccesMenu(Droit.mnuFichierCarteAttrib, e.Tool) Then
                    fCarte = AfficherForm(fCarte, GetType(frmCarte))
                    fCarte.AfficheRazCarte()
                End If

            Case "mnuSpecialBiometrieEnroler"
                If Autorisation.AccesMenu(Droit.mnuFichierCarteAttrib, e.Tool) Then
                    Try
                        ' The port is opened and closed at once to check that it is free before
                        ' the enrolment window takes it. The port name comes from iBiometrieCOM,
                        ' which defaults to 1, giving "COM1". SerialPort.Open raises
                        ' UnauthorizedAccessException when another process holds the port.
                        Using portTest As New SerialPort("COM" & CStr(Variables.ConfigTS.Value("iBiometrieCOM", 1)))
                            portTest.Open()
                            portTest.Close()
                        End Using
                        ' The enrolment form gets the COM number and a string made from
                        ' iBiometriePic followed by "|0". For example, iBiometriePic 3 gives
                        ' "3|0". The Using block disposes the form after its modal display.
                        Using frm As New frmBiometrieEnroller(Variables.ConfigTS.Value("iBiometrieCOM", 1), CStr(Variables.ConfigTS.Value("iBiometriePic", 0)) & "|0", Nothing)
                            frm.ShowDialog(Me)
                        End Using
                    Catch err As UnauthorizedAccessException
                        ' Only the port-in-use case is explained to the user. The catch-all after
                        ' it swallows every other exception without a message.
                        MessageBox.Show("Le port COM" & CStr(Variables.ConfigTS.Value("iBiometrieCOM", 1)) & " est actuellement utilisé." & vbCrLf & "Cela est peut-être dû au fait que le Self est lancé.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    Catch ex As Exception
                    End Try
                End If
            Case "mnuSpecialBiometrieSvgNouvellesMains"
                If Autorisation.AccesMenu(Droit.mnuFichierCarteAttrib, e.Tool) Then
                    ' The prompt offers Yes, No and Cancel. Only Yes continues, and No and Cancel
                    ' both leave without touching the port.
                    If MessageBox.Show("Cette procédure est à exécuter après avoir rebranché sur l'ordinateur" & vbCrLf & _
                        "le lecteur de biométrie ayant servi aux récents enrôlements." & vbCrLf & vbCrLf & _
                        "Elle permet de récupérer les nouvelles mains du lecteur pour les" & vbCrLf & _
                        "ajouter à celles déjà connues de LorbeVo afin de les propager" & vbCrLf & _
                        "ensuite sur les lecteurs de biométrie du Self." & vbCrLf & vbCrLf & _
                        "Etes-vous sûr de vouloir continuer ?", Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        Try
                            Using portTest As New SerialPort("COM" & CStr(Variables.ConfigTS.Value("iBiometrieCOM", 1)))
                                portTest.Open()
                                portTest.Close()
                            End Using
                            ' The same port check runs before the stop-processing window is built.
                            ' A busy port never reaches the save step.
                            fStopTraitement = New VELRELIA.Forms.frmStopTraitement
                            ' The save routine is handed over as an unstarted Thread on the
                            ' window's ThreadAppele property. This method does not start it
                            ' itself. The window is then shown modally and kept in the
                            ' fStopTraitement field.
                            fStopTraitement.ThreadAppele = New System.Threading.Thread(AddressOf Biometrie_SauvegarderLecteurEnrolement)
                            fStopTraitement.ShowDialog()
                        Catch err As UnauthorizedAccessException
                            MessageBox.Show("Le port COM" & CStr(Variables.ConfigTS.Value("iBiometrieCOM", 1)) & " est actuellement utilisé." & vbCrLf & "Cela est peut-être dû au fait que le Self est lancé.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        Catch ex As Exception
                        End Try
                    End If
                End If
            Case "mnuSpecialAttribPhoto"
                If Autorisation.AccesMenu(Droit.mnuFichierCarteAttrib, e.Tool) Then
                    fPhoto = AfficherForm(fPhoto, GetType(frmPhoto))
                    ' fPhoto is shared here with the trombinoscope and reset entries, and
                    ' AfficheAttribution selects the assignment view.
                    fPhoto.AfficheAttribution()
                End If
            Case "mnuSpecialRazPhoto"
                If Autorisation.AccesMenu(Droit.mnuFichierCarteAttrib, e.Tool) Then
                    fPhoto = AfficherForm(fPhoto, GetType(frmPhoto))
                    fPhoto.AfficheRazPhoto()
                End If
            Case "mnuSpecialTransfertDivision"
                If Autorisation.AccesMenu(Droit.mnuFichierCarteAttrib, e.Tool) Then
                    ' Moving pupils between divisions shares the card assignment right used by the
                    ' card, photo and biometric entries.
                    fTransfertDivision = AfficherForm(fTransfertDivision, GetType(frmTransfertDivision))
                End If

            Case "mnuRentreeScolaireProcedure"
                ' This web page is opened without any right check or error handling.
                Call Internet.LinkToURL("https://www.produit.example/special-rentree-scolaire/")

                'lien avec compta
            Case "mnuSpecialImportSiecle"
                If Autorisation.AccesMenu(Droit.mnuFichierImport, e.Tool) Then
                    Try
                        ' The import tool for the national pupil database receives the same
                        ' arguments as the general import: user id, quoted user name and a
                        ' trailing space.
                        Process.Start(Variables.ConfigTS.Value("sCheminLocal", "C:\VELRELIA") & "\BIN\ImportSiecle.exe", Variables.User_Id & " """ & Variables.User_Nom & """ ")
                    Catch ex As Exception
                        MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    End Try
                End If

            Case "mnuSpecialMAJ"
                If Autorisation.AccesMenu(Droit.mnuFichierImport, e.Tool) Then
                    Try
                        ' This entry starts the same Import.exe with the same arguments and right
                        ' as the import entry in the file menu.
                        Process.Start(Variables.ConfigTS.Value("sCheminLocal", "C:\VELRELIA") & "\BIN\Import.exe", Variables.User_Id & " """ & Variables.User_Nom & """ ")
                    Catch ex As Exception
                        MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    End Try
                End If

            Case "mnuSpecialChangementEtablissement"
                If Autorisation.AccesMenu(Droit.mnuFichierImport, e.Tool) Then
                    Try
                        ' The establishment change tool also gets the user id and quoted name,
                        ' gated by the import right.
                        Process.Start(Variables.ConfigTS.Value("sCheminLocal", "C:\VELRELIA") & "\BIN\TSChgEtab.exe", Variables.User_Id & " """ & Variables.User_Nom & """ ")
                    Catch ex As Exception
                        MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    End Try
                End If

            Case "mnuSpecialSuppressionHote"
                If Autorisation.AccesMenu(Droit.mnuAdministration, e.Tool) Then
                    ' Deleting hosts in bulk needs the administration right and has its own field.
                    fHoteSuppression = AfficherForm(fHoteSuppression, GetType(frmHoteSuppression))
                End If

            Case "mnuSpecialRetourVacances"
                Try
                    ' Unlike the calendar and help links, the two holiday instruction documents
                    ' are opened inside a Try, and a failure is shown in a stop message box.
                    Call Internet.LinkToURL("https://espaceclient.produit.example/uploads/documentation/1524643442-consignes-pour-la-rentree-scolaire-2018-5d9c84de1d488183633243.pdf")
                Catch ex As Exception
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Try

            Case "mnuSpecialBientotVacances"
                Try
                    Call Internet.LinkToURL("https://espaceclient.produit.example/uploads/documentation/1524643013-consigne-avant-votre-depart-en-vacances-2018-5d9c84f88d466770480427.pdf")
                Catch ex As Exception
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Try

                'Tableau de bord
            Case "mnuModuleSelf", "mnuBtnSelf"
                If Autorisation.AccesMenu(Droit.mnuModuleSelf, e.Tool) Then
                    fSelf = AfficherForm(fSelf, GetType(frmSelf))
                    ' The self-service module button asks for the history view of fSelf, the same
                    ' view as the history entry but under mnuModuleSelf.
                    fSelf.AfficheHisto()
                End If
            Case "mnuModuleKiosk"
                ' The kiosk module opens without any right check, and fKiosk is switched to its
                ' transaction view.
                fKiosk = AfficherForm(fKiosk, GetType(frmKiosk))
                fKiosk.AfficheTransaction()
            Case "mnuModuleAcces", "mnuBtnAcces"
                If Autorisation.AccesMenu(Droit.mnuModuleAcces, e.Tool) Then
                    ' The module buttons below open their forms with no view call, so each form is
                    ' left in whatever view AfficherForm gives it.
                    fAcces = AfficherForm(fAcces, GetType(frmAcces))
                End If
            Case "mnuModuleRetard", "mnuBtnRetard"
                If Autorisation.AccesMenu(Droit.mnuModuleRetard, e.Tool) Then
                    fRetard = AfficherForm(fRetard, GetType(frmRetard))
                End If
            Case "mnuModuleReserv", "mnuBtnReserv"
                If Autorisation.AccesMenu(Droit.mnuModuleReserv, e.Tool) Then
                    fReserv = AfficherForm(fReserv, GetType(frmReserv))
                End If
            Case "mnuModuleAide", "mnuBtnAide"
                If Autorisation.AccesMenu(Droit.mnuModuleAide, e.Tool) Then
                    fAide = AfficherForm(fAide, GetType(frmAide))
                End If
            Case "mnuModuleCafet", "mnuBtnCafet"
                If Autorisation.AccesMenu(Droit.mnuModuleCafet, e.Tool) Then
                    fCafet = AfficherForm(fCafet, GetType(frmCafet))
                End If
            Case "mnuModuleGestClef", "mnuBtnGestClef"
                If Autorisation.AccesMenu(Droit.mnuModuleClef, e.Tool) Then
                    fClef = AfficherForm(fClef, GetType(frmClef))
                End If
            Case "mnuModulePhotocop", "mnuBtnPhotocop"
                If Autorisation.AccesMenu(Droit.mnuModulePhotocop, e.Tool) Then
                    fPhotocop = AfficherForm(fPhotocop, GetType(frmPhotocop))
                End If
            Case "mnuModuleBail"
                If Autorisation.AccesMenu(Droit.mnuModuleBail, e.Tool) Then
                    fBail = AfficherForm(fBail, GetType(frmBail))
                End If
            Case "mnuModuleSondage"
                If Autorisation.AccesMenu(Droit.mnuModuleSondage, e.Tool) Then
                    fSondage = AfficherForm(fSondage, GetType(frmSondage))
                End If
            Case "mnuModuleArticleAVendre"
                If Autorisation.AccesMenu(Droit.mnuModuleArticleAVendre, e.Tool) Then
                    fArticleAVendre = AfficherForm(fArticleAVendre, GetType(frmArticleAVendre))
                End If
            Case "mnuBtnELRETRA"
                If Autorisation.AccesMenu(Droit.mnuModuleElretra, e.Tool) Then
                    Try
                        ' Only one ELRETRA process is wanted. With none running, a new one is started.
                        ' Otherwise the first process found is brought to the front. The arguments
                        ' are the user id, the quoted user name and, when a host record is active,
                        ' the host id and the establishment id. For example, user 12 named ADMIN
                        ' on host 345 of establishment 2 gives: 12 "ADMIN" 345 2.
                        Dim proc() As System.Diagnostics.Process = System.Diagnostics.Process.GetProcessesByName("ELRETRA")
                        ' The empty string means "no host". The length test further down decides
                        ' whether anything is sent over CIP.
                        Dim tInfoHote As String = ""
                        If Affichage.IsInstance(FormActive) AndAlso FormActive.Name = "frmHote" Then
                            ' This stays empty unless the active form is a host record. ELRETRA is
                            ' then started or activated without a host, and nothing is sent over
                            ' CIP.
                            tInfoHote &= FormActive.Hote_Id & " " & FormActive.Etab_Id
                        End If
                        If proc.Length = 0 Then
                            ' The executable path is built from Variables.AppDir, and the host
                            ' part is appended only when one was found.
                            Process.Start(Variables.AppDir & "\bin\ELRETRA.exe", Variables.User_Id & " """ & Variables.User_Nom & """ " & tInfoHote)
                        Else
                            If tInfoHote.Length > 0 Then
                                ' ELRETRA is already running, so its window is looked up by a title
                                ' made from this form's caption with one fixed part replaced by
                                ' the ELRETRA title text. If either caption stops following that
                                ' pattern, FindWindow finds nothing. The host is sent over the CIP
                                ' channel only when one was picked up above, and the running
                                ' instance is brought to the front either way.
                                Dim cipHandle As Integer = CIP.FindWindow(vbNullString, Me.Text.Replace("LorbeVo OPTIMUM", "DROITS CONSTATES"))
                                CIP.EnvoyerMessage(cipHandle, CIP.CANAL_VELRELIA_TS_ELRETRA, 0, CIP.DEMANDE_CHARGER_HOTE & " " & tInfoHote, False)
                            End If
                            AppActivate(proc(0).Id)
                        End If
                    Catch
                    End Try
                End If
            Case "mnuBtnELRETRADemo"
                Try
                    ' The demo page is expected under the Demo subfolder of the configured local
                    ' folder. A missing file gets an information box rather than an error.
                    Dim tCheminOnline As String = Variables.ConfigTS.Value("sCheminLocal", "C:\VELRELIA") & "\Demo\index_ELRETRA.htm"
                    If Not IO.File.Exists(tCheminOnline) Then
                        MessageBox.Show("Fichier de démonstration non installé." & vbCrLf & vbCrLf & "Veuillez réinstaller votre version de LorbeVo.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        ' Internet Explorer is started with -k, its kiosk mode, and the page path
                        ' in quotes so that spaces in the folder survive.
                        Process.Start("IEXPLORE.EXE", " -k """ & tCheminOnline & """")
                    End If
                Catch ex As Exception
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Try

            ' This key has an empty case: a click only toggles the cursor.
            Case "mnuConfigQualite"
            Case "mnuConfigPlageHoraire"
                ' Same rule as the recap entry: the window opens unless both mnuConfigPlageHoraire
                ' and mnuConfigCarteRepas are "aucun". In that case the result of AccesMenu is
                ' discarded and nothing opens.
                If Autorisation.TypeAcces(Droit.mnuConfigPlageHoraire) = TypeAcces.aucun AndAlso _
                        Autorisation.TypeAcces(Droit.mnuConfigCarteRepas) = TypeAcces.aucun Then
                    Autorisation.AccesMenu(Droit.mnuConfigPlageHoraire, e.Tool)
                Else
                    fPlageHoraire = AfficherForm(fPlageHoraire, GetType(frmPlageHoraire))
                End If
            Case "mnuConfigOppositionRaison"
                If Autorisation.AccesMenu(Droit.mnuConfigOppositionRaison, e.Tool) Then
                    fOppositionRaison = AfficherForm(fOppositionRaison, GetType(frmOppositionRaison))
                End If
            Case "mnuConfigSelf"
                If Autorisation.AccesMenu(Droit.mnuConfigSelf, e.Tool) Then
                    fSelf = AfficherForm(fSelf, GetType(frmSelf))
                    ' The configuration entries below each reuse their module's field and call
                    ' AfficheConfig on it, so opening a configuration switches a module window
                    ' that is already shown to that view.
                    fSelf.AfficheConfig()
                End If
            Case "mnuConfigReserv"
                If Autorisation.AccesMenu(Droit.mnuConfigReserv, e.Tool) Then
                    fReserv = AfficherForm(fReserv, GetType(frmReserv))
                    fReserv.AfficheConfig()
                End If
            Case "mnuConfigCafet"
                If Autorisation.AccesMenu(Droit.mnuConfigCafet, e.Tool) Then
                    fCafet = AfficherForm(fCafet, GetType(frmCafet))
                    fCafet.AfficheConfig()
                End If
            Case "mnuConfigAide"
                If Autorisation.AccesMenu(Droit.mnuConfigAide, e.Tool) Then
                    fAide = AfficherForm(fAide, GetType(frmAide))
                    fAide.AfficheConfig()
                End If
            Case "mnuConfigRetard"
                If Autorisation.AccesMenu(Droit.mnuConfigRetard, e.Tool) Then
                    fRetard = AfficherForm(fRetard, GetType(frmRetard))
                    fRetard.AfficheConfig()
                End If
            Case "mnuConfigAcces"
                If Autorisation.AccesMenu(Droit.mnuConfigAcces, e.Tool) Then
                    fAcces = AfficherForm(fAcces, GetType(frmAcces))
                    fAcces.AfficheConfig()
                End If
            Case "mnuConfigGestClef"
                If Autorisation.AccesMenu(Droit.mnuConfigGestClef, e.Tool) Then
                    fClef = AfficherForm(fClef, GetType(frmClef))
                    fClef.AfficheConfig()
                End If
            Case "mnuConfigPhotocop"
                If Autorisation.AccesMenu(Droit.mnuConfigPhotocop, e.Tool) Then
                    fPhotocop = AfficherForm(fPhotocop, GetType(frmPhotocop))
                    fPhotocop.AfficheConfig()
                End If
            Case "mnuConfigBail"
                If Autorisation.AccesMenu(Droit.mnuConfigBail, e.Tool) Then
                    fBail = AfficherForm(fBail, GetType(frmBail))
                    fBail.AfficheConfig()
                End If
            Case "mnuConfigKiosk"
                If Autorisation.AccesMenu(Droit.mnuConfigKiosk, e.Tool) Then
                    fKiosk = AfficherForm(fKiosk, GetType(frmKiosk))
                    fKiosk.AfficheConfig()
                End If
            Case "mnuConfigSondage"
                If Autorisation.AccesMenu(Droit.mnuConfigSondage, e.Tool) Then
                    fSondage = AfficherForm(fSondage, GetType(frmSondage))
                    fSondage.AfficheConfig()
                End If
            Case "mnuConfigArticleAVendre"
                If Autorisation.AccesMenu(Droit.mnuConfigArticleAVendre, e.Tool) Then
                    fArticleAVendre = AfficherForm(fArticleAVendre, GetType(frmArticleAVendre))
                    fArticleAVendre.AfficheConfig()
                End If
            Case "mnuConfigCollectiviteValraZo"
                If Autorisation.AccesMenu(Droit.mnuConfigCollectiviteValraZo, e.Tool) Then
                    fCollectivite = AfficherForm(fCollectivite, GetType(frmCollectivite))
                    ' The same collectivity form serves both specificities. Only the enumeration
                    ' value differs between these two entries.
                    fCollectivite.AfficheConfig(CollectiviteSpecificite.CollectiviteValraZo)
                End If
            Case "mnuConfigCollectiviteAlsace"
                ' The second specificity is gated by the same configuration right as the first.
                If Autorisation.AccesMenu(Droit.mnuConfigCollectiviteValraZo, e.Tool) Then
                    fCollectivite = AfficherForm(fCollectivite, GetType(frmCollectivite))
                    fCollectivite.AfficheConfig(CollectiviteSpecificite.CollectiviteAlsace)
                End If
            Case "mnuConfigTarif"
                If Autorisation.AccesMenu(Droit.mnuConfigTarif, e.Tool) Then
                    fTarif = AfficherForm(fTarif, GetType(frmTarif))
                End If
            Case "mnuConfigMajoration"
                If Autorisation.AccesMenu(Droit.mnuConfigMajoration, e.Tool) Then
                    fMajoration = AfficherForm(fMajoration, GetType(frmMajoration))
                End If
            Case "mnuConfigBanque"
                If Autorisation.AccesMenu(Droit.mnuConfigBanque, e.Tool) Then
                    fBanque = AfficherForm(fBanque, GetType(frmBanque))
                End If
            Case "mnuConfigCompte"
                If Autorisation.AccesMenu(Droit.mnuConfigCompte, e.Tool) Then
                    fCompte = AfficherForm(fCompte, GetType(frmCompte))
                End If
            Case "mnuConfigEspaceNum"
                If Autorisation.AccesMenu(Droit.mnuAdministration, e.Tool) Then
                    ' As with the absence form, the instance is requested with Nothing and not
                    ' kept in a field.
                    AfficherForm(Nothing, GetType(frmEspaceNum))
                End If
            Case "mnuConfigEtab"
                If Autorisation.AccesMenu(Droit.mnuAdministration, e.Tool) Then
                    fEtab = AfficherForm(fEtab, GetType(frmEtab))
                End If
            Case "mnuConfigJET"
                If Autorisation.AccesMenu(Droit.mnuConfigJET, e.Tool) Then
                    fJet = AfficherForm(fJet, GetType(frmJet))
                    fJet.AfficheConfig()
                End If
            Case "mnuConfigCantineGeree"
                If Autorisation.AccesMenu(Droit.mnuConfigCantineGeree, e.Tool) Then
                    fCantineGeree = AfficherForm(fCantineGeree, GetType(frmCantineGeree))
                    fCantineGeree.AfficheConfig()
                End If
            Case "mnuConfigVacances"
                If Autorisation.AccesMenu(Droit.mnuAdministration, e.Tool) Then
                    fVacances = AfficherForm(fVacances, GetType(frmVacances))
                End If
            Case "mnuConfigGlobal"
                If Autorisation.AccesMenu(Droit.mnuAdministration, e.Tool) Then
                    ' The global configuration dialog is modal, and VerifConfig is read only after
                    ' it closes.
                    Dim f As New frmConfigGlobal
                    f.ShowDialog()
                    ' When the dialog asks for a check, a verification form is built. If it
                    ' reports ConfigOk, it is disposed without being shown. Otherwise it is
                    ' displayed modally so the user sees the problems.
                    If f.VerifConfig Then
                        Dim cV As New frmVerifConfig
                        If cV.ConfigOk Then
                            cV.Dispose()
                        Else
                            cV.ShowDialog()
                        End If
                    End If
                    f.Dispose()
                    f = Nothing
                    ' This runs on every pass through this entry once the global configuration
                    ' window is disposed, provided the ValraZo specificity is in use.
                    If Collectivite.IsSpecificiteUtilisee(CollectiviteSpecificite.CollectiviteValraZo) Then
                        ' -1 stays in place when GetConfigTarif throws, so a failed read is
                        ' treated like a missing tariff category.
                        Dim idCatTarif As Integer = -1
                        Try
                            idCatTarif = VELRELIA.Global.CollectiviteValraZo.GetConfigTarif()
                        Catch
                        End Try
                        Try
                            ' AndAlso keeps the order strict. The right is asked only when the id
                            ' is below 1, for example 0 or -1, and the question box appears only
                            ' if the right is granted. An id of 5 skips all three.
                            If idCatTarif < 1 AndAlso Autorisation.AccesMenu(Droit.mnuConfigCollectiviteValraZo, e.Tool) AndAlso MessageBox.Show("Une configuration par défaut va s'appliquer pour le module RENMEMEX de la Région Ile de France." & vbCrLf & "Voulez-vous continuer ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                                ' Automatic configuration runs first. The information box follows,
                                ' and then the collectivity form opens in its configuration view
                                ' so the user can finish what could not be set automatically. Any
                                ' exception from these steps is swallowed.
                                VELRELIA.Global.CollectiviteValraZo.AutoConfigurer()
                                MessageBox.Show("Certaines parties de la configuration sont à réaliser manuellement, comme l'association de vos qualités avec celles attendues par la Région par exemple." & vbCrLf & "La fenêtre du module RENMEMEX de la Région Ile de France va s'ouvrir pour vous permettre de finaliser cette configuration.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                fCollectivite = AfficherForm(fCollectivite, GetType(frmCollectivite))
                                fCollectivite.AfficheConfig(CollectiviteSpecificite.CollectiviteValraZo)
                            End If
                        Catch
                        End Try
                    End If
                End If
            Case "mnuConfigAdmin"
                If Autorisation.AccesMenu(Droit.mnuConfigAdmin, e.Tool) Then
                    ' User administration has its own right and its own field.
                    fUser = AfficherForm(fUser, GetType(frmUser))
                End If

                'menu help
            Case "mnuHelpPriseEnMainRapide"
                ' The quick start guide is opened as a web link, with no error handling.
                Call Internet.LinkToURL("https://espaceclient.produit.example/uploads/documentation/prise-en-main-rapide-lorbevo-5ef1eb1de6f59807806105.pdf")
            Case "mnuHelpAfficherLorbeVo"
                Try
                    ' A document path is handed straight to Process.Start, so the program
                    ' associated with PDF files on the machine opens it. If that fails, the
                    ' message names the expected file.
                    Process.Start(Variables.ConfigTS.Value("sCheminLocal", "C:\VELRELIA") & "\Doc\LorbeVo Optimum - Guide Utilisateur.pdf")
                Catch ex As Exception
                    MessageBox.Show(ex.Message & " (LorbeVo Optimum - Guide Utilisateur.pdf)", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Try
            Case "mnuHelpAfficherCafet"
                Try
                    Process.Start(Variables.ConfigTS.Value("sCheminLocal", "C:\VELRELIA") & "\Doc\Cafétéria Optimum - Guide Utilisateur.pdf")
                Catch ex As Exception
                    MessageBox.Show(ex.Message & " (Cafétéria Optimum - Guide Utilisateur.pdf)", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Try
            Case "mnuHelpAfficherKiosk"
                Try
                    Process.Start(Variables.ConfigTS.Value("sCheminLocal", "C:\VELRELIA") & "\Doc\Kiosk Optimum - Guide utilisateur.pdf")
                Catch ex As Exception
                    MessageBox.Show(ex.Message & " (Kiosk Optimum - Guide utilisateur.pdf)", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Try
            Case "mnuHelpAfficherPDAHP"
                Try
                    Process.Start(Variables.ConfigTS.Value("sCheminLocal", "C:\VELRELIA") & "\Doc\PDA - Guide Utilisateur_HP.pdf")
                Catch ex As Exception
                    MessageBox.Show(ex.Message & " (PDA - Guide Utilisateur_HP.pdf)", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Try
            Case "mnuHelpAfficherPDAPidion"
                Try
                    Process.Start(Variables.ConfigTS.Value("sCheminLocal", "C:\VELRELIA") & "\Doc\PDA - Guide Utilisateur_Pidion.pdf")
                Catch ex As Exception
                    MessageBox.Show(ex.Message & " (PDA - Guide Utilisateur_Pidion.pdf)", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Try
            Case "mnuHelpVideoPresentation"
                Try
                    ' Same check as the demo entry above, but for the general presentation page.
                    Dim tCheminOnline As String = Variables.ConfigTS.Value("sCheminLocal", "C:\VELRELIA") & "\Demo\index.htm"
                    If Not IO.File.Exists(tCheminOnline) Then
                        MessageBox.Show("Fichier de démonstration non installé." & vbCrLf & vbCrLf & "Veuillez réinstaller votre version de LorbeVo.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        Process.Start("IEXPLORE.EXE", " -k """ & tCheminOnline & """")
                    End If
                Catch ex As Exception
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Try
            Case "mnuHelpSynchroHeure"
                ' Time synchronisation is delegated to SynchroHeure with no right check.
                SynchroHeure()

            Case "mnuHelpRaccourcis"
                Dim f As New frmRaccourcis
                f.ShowDialog()
                f.Dispose()
                f = Nothing

            Case "mnuHelpVerifConfig"
                ' Here the verification form is always shown. In the global configuration entry it
                ' is shown only when ConfigOk is False.
                Dim f As New frmVerifConfig
                f.ShowDialog()
                f.Dispose()
                f = Nothing

            Case "mnuHelpAssistant"
                Dim f As New frmConfig
                f.ShowDialog()
                f.Dispose()
                f = Nothing

            Case "mnuHelpFAQ"
                Try
                    ' The FAQ file from the Doc folder is opened explicitly with WordPad, not
                    ' through the file association.
                    Process.Start("Wordpad.exe", Variables.ConfigTS.Value("sCheminLocal", "C:\VELRELIA") & "\Doc\Faq.rtf")
                Catch ex As Exception
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Try

            Case "mnuHelpAssistance"
                Dim f As New frmAssistance
                f.ShowDialog()
                f.Dispose()
                f = Nothing

            Case "mnuHelpTeleMaintenance"
                Call Internet.LinkToURL("http://support.vendor.example")

            Case "mnuHelpAccesEspaceClient"
                Dim codeUai As String = ""
                Dim codeCrec As String = ""
                ' Both codes start as empty strings and are filled by GetInfosEspaceClient. They
                ' are then appended as query parameters of the customer area login link, so if
                ' nothing is filled in, the parameters are sent empty.
                frmConfigGlobal.GetInfosEspaceClient(codeUai, codeCrec)
                Call Internet.LinkToURL("https://espaceclients.produit.example/client/login?uai=" & codeUai & "&crec=" & codeCrec)

            Case "mnuHelpTSAssistance"
                Dim pathName As String = Variables.AppDir & "\Outils\TSAssistance.exe"
                ' The file is checked before it is started, and Process.Start is not wrapped in a
                ' Try here.
                If IO.File.Exists(pathName) Then
                    Process.Start(pathName)
                Else
                    MessageBox.Show(String.Format("Impossible de trouver le fichier '{0}'", pathName), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
                End If

            Case "mnuHelpEvenementSoft"
                ' The software and synchronisation event windows open without any right check,
                ' each through its own field.
                fEventSoft = AfficherForm(fEventSoft, GetType(frmEventSoft))

            Case "mnuHelpEvenementSynchro"
                fEventSynchro = AfficherForm(fEventSynchro, GetType(frmEventSynchro))

            Case "mnuHelpWebTS"
                Call Internet.LinkToURL("http://www.vendor.example")

            Case "mnuHelpActualite"
                Call Internet.LinkToURL("http://www.vendor.example")

            Case "mnuHelpIPWan"
                ' The external IP returned by GetMonIpWeb is shown in a plain message box.
                MessageBox.Show("IP externe : " & Internet.GetMonIpWeb, "Adresse WAN")

            Case "mnuHelpWebShare"
                Call Internet.LinkToURL("https://sav.vendor.example/webshare/echange/")

            Case "mnuHelpFTP"
                Call Internet.LinkToURL("ftp://sav@www.vendor.example")

            Case "mnuHelpSendMail"
                ' Mailing support is delegated to a shared method of frmAssistance, so no
                ' assistance window is created here.
                Call frmAssistance.SendMailSav()

            Case "mnuHelpHistoVersion"
                Try
                    ' The version history PDF opens through the file association like the other
                    ' guides, and a failure message names the file.
                    Process.Start(Variables.ConfigTS.Value("sCheminLocal", "C:\VELRELIA") & "\Doc\LorbeVo Optimum - Suivi des versions.pdf")
                Catch ex As Exception
                    MessageBox.Show(ex.Message & " (LorbeVo Optimum - Suivi des versions.pdf)", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Try

            Case "mnuHelpMajNET"
                ' The update check is called with its fixed string argument and no right check.
                Call GlobalInit.CheckUpdateDispo(" HYPER")

            Case "mnuHelpMajTeamBox"
                Call TeamBox.UpdateTeamBox()

            Case "mnuHelpCreatePatch"
                ' Patch creation is delegated to CreatePatch with no right check.
                Call CreatePatch()

            Case "mnuHelpAbout"
                ' The about box gets a fixed product label and Application.ProductVersion and is
                ' disposed after its modal display.
                Dim f As New VELRELIA.Forms.AboutForm("LorbeVo Optimum", Application.ProductVersion)
                f.ShowDialog()
                f.Dispose()
                f = Nothing
        End Select

        ' Reached after any case that completes. It puts back the standard cursor in place of the
        ' wait cursor set before the Select.
        System.Windows.Forms.Cursor.Current = Affichage.Curseur(Affichage.Curseurs.standard)

    End Sub

End Class
