' Host records of one type (chosen by _Hote_EleCom) are handled here: the form is loaded,
' refreshed, navigated, searched, printed, and its digital-space access is switched on or off.
' ChargeFeuille turns event handlers off, sets the title and school-year bounds, and fills the
' sort, regime, mode and establishment lists before loading the host list. Moving between hosts
' always goes through NavBarHote. Printing writes the current host's dataset to an XML file that
' report 5000 reads. Turning on digital-space access either generates credentials or updates them,
' then asks the server PC to synchronise.
Imports System.IO
Imports VELRELIA.EspaceNum
Imports VELRELIA.EspaceNum.Traitement
Imports VELRELIA.Forms
Imports VELRELIA.Data
Imports VELRELIA.Crystal
Imports VELRELIA.Global
Imports VELRELIA.Global.Variables
Imports VELRELIA.ClientWinSock
Imports System.Runtime.InteropServices
Imports VELRELIA.ControlsActif
Imports VELRELIA.ControlsLook
Imports VELRELIA.Passe
Imports VELRELIA.Restauration
Imports VELRELIA.Passe.Enums
Imports VELRELIA.CheckPropager
Imports VELRELIA.TSHote.Enums
Imports VELRELIA.TSHote
Imports VELRELIA.Affichage
Imports VELRELIA.Edition
Imports VELRELIA.Compta

Partial Public Class frmHote
    Inherits VELRELIA.Forms.FormTS

    'Espace Numérique
    Private Structure EspaceNum
        ''' <summary>
        ''' These field names match those UpdateEspaceNum tests on configEspaceNum.
        ''' </summary>
        Dim Login As String
        Dim Pwd As String
        Dim AutoriseEspaceNum As Boolean
        Dim DataEnvoye As Boolean
        Dim DateMailEnvoye As Date
    End Structure

    Private Structure TabFlash
        Dim Key As String
        Dim Color As System.Drawing.Color
    End Structure

#Region "Méthodes privées"

    ''' <summary>
    ''' Handles three cases. If the box is ticked and nothing exists yet, credentials are generated,
    ''' then synced. If the box is ticked otherwise, the host is updated, then synced. If the box is
    ''' unticked, the host is only updated and nothing is synced. A TraitementException is shown as
    ''' a message instead of being raised.
    ''' </summary>
    Private Sub UpdateEspaceNum()
        Dim objTraitement As New Traitement()

        objTraitement.Hote_Id = _Hote_Id

        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Sablier)

        Try
            If chkEspaceNum.Checked Then
                ' The first case needs all three conditions: access not yet allowed, no login and
                ' no password. Any existing value sends the call to the update branch.
                If configEspaceNum.AutoriseEspaceNum = False AndAlso _
                    configEspaceNum.Login = "" AndAlso _
                    configEspaceNum.Pwd = "" Then
                    'génération du login et du mot de passe le 1er jour d'affichage de la case à cocher sur un produit donné
                    objTraitement.GenererLoginPwd()
                    SynchroInternet()
                Else
                    UpdateHoteEspaceNum(chkEspaceNum.Checked)
                    SynchroInternet()
                End If
            Else
                UpdateHoteEspaceNum(chkEspaceNum.Checked)
            End If

        Catch ex As VELRELIA.EspaceNum.TraitementException
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, ex.MsgBoxIcon)
        End Try

        ' The list reloads after either branch, even after a TraitementException, so it shows the
        ' stored state.
        SelectListeEspaceNum()

        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Fleche)
    End Sub

    ''' <summary>
    ''' The remote client targets the server PC named in the general config. Every exception is
    ''' shown and then swallowed, so UpdateEspaceNum carries on to reload its list.
    ''' </summary>
    Private Sub SynchroInternet()
        Try
            Dim objClient As New ClientWinSock.Remote(Variables.ConfigGeneral.Nom_PC_Serveur)
            objClient.StartSynchroEspaceNum(_Hote_Id)
        Catch CKT_ex As Exception
            MessageBox.Show(CKT_ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

#End Region

#Region " Méthodes "

    ''' <summary>
    ''' Ouverture de la fiche par la fenêtre principale (AfficherForm, RechargeHote), une fois
    ''' Hote_EleCom donné : titre, année scolaire, listes, puis la liste des hôtes du type.
    ''' </summary>
    Public Overrides Sub ChargeFeuille()

        ' Permet d'éviter un affichage pendant le temps de chargement de la fiche
        Me.Visible = False
        ' Handlers stay off while the combos below are filled, so setting their values does not
        ' reload the host list early. They are turned back on once loading is done.
        InitHandler(False)

        Select Case _Hote_EleCom
            Case TypeHote.Eleve
                Me.Text = "Gestion des élèves"
            Case TypeHote.Commensal
                Me.Text = "Gestion des commensaux"
            Case TypeHote.Stagiaire
                Me.Text = "Gestion des stagiaires"
        End Select

        sAnneeSco = VELRELIA.Global.Data.GetAnneeScolaire(Date.Today)
        DateDebutAnneeSco = VELRELIA.Global.Data.GetDateDebutAnneeScolaire(Date.Today)
        ' The end of the year is the day before the same start day one year later. This gives a
        ' span of exactly one school year.
        DateFinAnneeSco = DateDebutAnneeSco.AddYears(1).AddDays(-1)

        ' Le tri et les listes d'abord : choisir l'établissement du filtre recharge la liste des hôtes.
        ' Les ordres de tri de la liste (Liste.ListeTriHote) : le designer laisse la liste vide.
        If cboTri.ValueList.ValueListItems.Count = 0 Then cboTri.ValueList = Liste.ListeTriHote()
        ' Name order is the default only when no sort is chosen yet. DataValue holds the enum as
        ' an Integer.
        If cboTri.DataValue Is Nothing Then cboTri.DataValue = CInt(TriHote.Nom)
        SelectListeRegime()
        SelectListeMode()
        cboEtab.Init()
        cboFiltreEtab.Init()

        ResetTab()
        ' True here, False in Actualiser. Either way the list is loaded around the current
        ' _Hote_Id.
        SelectListeHote(_Hote_Id, True)
        SelectDerniereFiche()
        InitHandler(True)

        Me.Visible = True
        Me.Focus()

    End Sub

    Public Sub ChargeHote(ByVal EtabId As Integer, ByVal HoteId As Integer)
        ' The filter goes first, because changing it reloads the host list. DeplaceById can then
        ' find the host in the new list.
        cboFiltreEtab.Value = EtabId
        NavBarHote.DeplaceById(HoteId)
    End Sub

    Public Overrides Sub Actualiser()
        Refresh()
        ResetTab()
        SelectListeHote(_Hote_Id, False)
        SelectDerniereFiche()
        ' After the list is reloaded, the host tabs and the self balance are filled again for the
        ' selected host.
        ChargeTabHote()
        AffichSoldeSelf()
    End Sub

    Public Sub AtteindreFirst()
        NavBarHote.DeplacePremier()
    End Sub
    Public Sub AtteindrePrevious()
        NavBarHote.DeplacePrecedent()
    End Sub
    Public Sub AtteindreNext()
        NavBarHote.DeplaceSuivant()
    End Sub
    Public Sub AtteindreLast()
        NavBarHote.DeplaceDernier()
    End Sub

#Region " Module Recherche "

    Public Sub Rechercher()
        Rechercher(TriHote.Nom)
    End Sub

    Public Sub Rechercher(ByVal ChampFocus As TriHote)
        ' Searching is blocked while a record is being edited.
        If ModeSaisie Then Return
        With New frmHoteRecherche
            .Hote_EleCom = _Hote_EleCom
            .WhereValue = filterHote.WhereValue
            .Tri = CType(cboTri.DataValue, TriHote)
            .Ordre = cboTri.Ordre
            .ListerVisible = True
            .SelectBand = HoteRechercheReponse.Specification
            .SetFocus(ChampFocus)
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                Refresh()
                Select Case .Reponse
                    Case HoteRechercheReponse.Specification
                        If .Hote_EleCom = _Hote_EleCom Then
                            ' If the chosen sort differs, _Hote_Id is set before the sort changes.
                            ' Exit Select then skips the DeplaceById below, so positioning is left
                            ' to the list reload.
                            If cboTri.DataValue <> .Tri Then
                                _Hote_Id = .Hote_Id
                                ctrlHoteIdentite.Hote_Id = _Hote_Id
                                cboTri.DataValue = CInt(.Tri)
                                Exit Select
                            End If
                            ' The filter is changed only when one establishment is filtered (not
                            ' 0) and the found host belongs to another. If the filter is 0, the
                            ' host is searched in the full list.
                            If cboFiltreEtab.Value <> 0 AndAlso .Etab_Id <> cboFiltreEtab.Value Then
                                cboFiltreEtab.Value = .Etab_Id
                            End If
                            NavBarHote.DeplaceById(.Hote_Id)
                        Else
                            ' A host of another type is opened by the main window in the form for
                            ' that type.
                            Variables.fMain.ChargeHote(.Hote_EleCom, .Etab_Id, .Hote_Id)
                        End If

                    Case HoteRechercheReponse.ValeurPrecedente
                        NavBarHote.DeplaceById(.Hote_Id)
                End Select

            End If
        End With

    End Sub
#End Region

#Region " Module Editer "

    ''' <summary>
    ''' The dataset is written with its schema to EditionDir\5000.xml, and any older file is deleted
    ''' first. Report 5000 is then shown for the selected establishment, with a title that depends
    ''' on the host type. A null or empty dataset only shows an information message.
    ''' </summary>
    Public Sub ImprimerFicheEnCours()
        System.Windows.Forms.Cursor.Current = Curseur(Affichage.Curseurs.Sablier)

        Dim ChemFich As String = Variables.EditionDir & "\"

        Dim dsEdition As DataSet = EditionHoteEnCours()
        Dim EtatId As Integer = 5000

        ChemFich += EtatId.ToString + ".xml"

        ' OrElse stops Tables(0) from being read when the dataset is Nothing.
        If dsEdition Is Nothing OrElse dsEdition.Tables(0).Rows.Count = 0 Then
            MessageBox.Show(rmMessage.GetString(Name + ".MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            Try
                If File.Exists(ChemFich) Then File.Delete(ChemFich)
                dsEdition.WriteXml(ChemFich, XmlWriteMode.WriteSchema)
                With New frmCrystal
                    Dim Titre As String = "FICHE "
                    Select Case _Hote_EleCom
                        Case TypeHote.Eleve
                            Titre += " ÉLÈVE"
                        Case TypeHote.Commensal
                            Titre += " COMMENSAL"
                        Case TypeHote.Stagiaire
                            Titre += " STAGIAIRE"
                    End Select

                    .PrintEtat(EtatId, CInt(cboEtab.Value), Titre)
                    .ShowDialog()
                    .Dispose()
                End With
            Catch ex2k As Exception
                MessageBox.Show(ex2k.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If

        System.Windows.Forms.Cursor.Current = Curseur(Affichage.Curseurs.Fleche)

    End Sub

#End Region

#Region " Module Division "

    Public Sub InitDivision()
        ' Divisions depend on an establishment, so with no row selected the division list is left
        ' as it is.
        If cboEtab.SelectedRow Is Nothing Then Return
        cboDivision.Init(CInt(cboEtab.Value))
    End Sub

#End Region

#Region " Self "

    Public Sub AfficheHistoSelf()
        ' The outer Self tab is selected first, then its Historique sub-tab.
        Me.tabHote.Tabs("Self").Selected = True
        Me.ctrlHoteSelf.tabSelf.Tabs("Historique").Selected = True
    End Sub

#End Region

#Region " Identité "

    Public Sub AfficheIdentite()
        Me.tabHote.Tabs("Identite").Selected = True
        Me.tabGeneral.Tabs("General").Selected = True
    End Sub

#End Region

#End Region

    Private Sub mnuPenduleSynchroniser_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuPenduleSynchroniser.Click
        Variables.fMain.SynchroHeure()
    End Sub

    Private Sub mnuPenduleCacher_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuPenduleCacher.Click
        ClockAnalog.Visible = False
        ' The setting is stored as the string form of False and saved straight away, so the clock
        ' stays hidden next time.
        Variables.ConfigTS.Value("bVisuPendule") = CStr(False)
        Variables.ConfigTS.Save()
    End Sub

End Class
