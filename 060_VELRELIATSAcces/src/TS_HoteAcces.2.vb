' Provides the access section of a host record as a tabbed user control: a configuration tab for
' access profiles and the anti-timeback option, a date-filtered history of passages with add,
' delete and print, a reader-rights grid with weekly time grids and tariffs, a group grid, and a
' permits dialog. The container fills the Hote_*, Etab_Id and Carte_Pass properties, and the
' handlers pass these values on to dialogs, database updates and propagation forms. The Load
' handler sets the history period and wires the tab and period events. Edit, validate and cancel
' clicks raise ModeSaisieChanged so the container knows when input mode starts and ends.
' Cancelling or validating usually ends with ChargeAcces to reload the tab from data.
Imports VELRELIA.Global
Imports VELRELIA.Forms
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinToolTip


Partial Public Class TS_HoteAcces
    Inherits System.Windows.Forms.UserControl

#Region "Constructeur"

    ''' <summary>
    ''' At runtime the history period is set to the current month first, and only then are the
    ''' tab-change and period-change handlers attached. Because of this order, setting the initial
    ''' period cannot reach dtAccesHisto_ValueChanged.
    ''' </summary>
    Private Sub TS_HoteAcces_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not Me.DesignMode Then

            dtAccesHisto.InitPeriode(ControlsLook.TS_Periode.InitDate.MoisEnCours)

            AddHandler tabAcces.SelectedTabChanged, AddressOf tabAcces_SelectedTabChanged
            AddHandler dtAccesHisto.ValueChanged, AddressOf dtAccesHisto_ValueChanged
        End If
        ' Runs after the handlers are wired, so at runtime moving to the Historique tab can go
        ' through tabAcces_SelectedTabChanged. In design mode no handler is attached, so the
        ' selection only changes what is displayed.
        tabAcces.SelectedTab = tabAcces.Tabs("Historique")
    End Sub

#End Region

#Region "Propriétés"

    ''' <summary>
    ''' Passed as is to the permits dialog in cmdAccesPermis_Click.
    ''' </summary>
    Public Property Carte_Pass() As Boolean
        Get
            Return _Carte_Pass
        End Get
        Set(ByVal Value As Boolean)
            _Carte_Pass = Value
        End Set
    End Property

    ''' <summary>
    ''' Handlers treat -1 as "no host loaded" and skip the history reload in that case; the value is
    ''' also the host passed to dialogs, printing and the reader-grid editor.
    ''' </summary>
    Public Property Hote_Id() As Integer
        Get
            Return _Hote_Id
        End Get
        Set(ByVal Value As Integer)
            _Hote_Id = Value
        End Set
    End Property

    ''' <summary>
    ''' Joined with Hote_Elepre, separated by a space, to form the host title in the rights recap
    ''' dialog.
    ''' </summary>
    Public Property Hote_Elenom() As String
        Get
            Return _Hote_Elenom
        End Get
        Set(ByVal Value As String)
            _Hote_Elenom = Value
        End Set
    End Property

    Public Property Hote_Elepre() As String
        Get
            Return _Hote_Elepre
        End Get
        Set(ByVal Value As String)
            _Hote_Elepre = Value
        End Set
    End Property

    ''' <summary>
    ''' Sent to the permits dialog as Hote_Elecom.
    ''' </summary>
    Public Property Hote_EleCom() As TypeHote
        Get
            Return _Hote_EleCom
        End Get
        Set(ByVal Value As TypeHote)
            _Hote_EleCom = Value
        End Set
    End Property

    Public Property Etab_Id() As Integer
        Get
            Return _Etab_Id
        End Get
        Set(ByVal Value As Integer)
            _Etab_Id = Value
        End Set
    End Property

    Public Property Hote_Regime() As Integer
        Get
            Return _Hote_Regime
        End Get
        Set(ByVal Value As Integer)
            _Hote_Regime = Value
        End Set
    End Property

    Public Property Hote_Mode() As Mode
        Get
            Return _Hote_Mode
        End Get
        Set(ByVal Value As Mode)
            _Hote_Mode = Value
        End Set
    End Property

    Public Property Hote_Fiche_Bloque() As Boolean
        Get
            Return _Hote_Fiche_Bloque
        End Get
        Set(ByVal Value As Boolean)
            _Hote_Fiche_Bloque = Value
        End Set
    End Property

    Public Property DivisionSortante() As Boolean
        Get
            Return _DivisionSortante
        End Get
        Set(ByVal Value As Boolean)
            _DivisionSortante = Value
        End Set
    End Property

    ''' <summary>
    ''' Write-only: the control stores the provider it is given and never returns it.
    ''' </summary>
    Public WriteOnly Property ErrorProviderHote() As ErrorProvider
        Set(ByVal Value As ErrorProvider)
            _ErrorProviderHote = Value
        End Set
    End Property

#End Region

#Region "Accès - Configuration"

    ''' <summary>
    ''' Cancels the four keyboard next and previous tab actions, so these actions never change
    ''' tabAcces's selected tab; the tab is changed by selection only.
    ''' </summary>
    Private Sub tabAcces_PerformingAction(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.PerformingActionEventArgs) Handles tabAcces.PerformingAction
        If (e.Action = UltraTabControlAction.SelectNextTab) Or _
            (e.Action = UltraTabControlAction.SelectPreviousTab) Or _
            (e.Action = UltraTabControlAction.SelectNextVisibleTab) Or _
            (e.Action = UltraTabControlAction.SelectPreviousVisibleTab) Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' A tab is reloaded when its Tag is unset or not True. A tab whose Tag is True keeps its
    ''' current content when it is reselected.
    ''' </summary>
    Private Sub tabAcces_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs)
        'Recharge les informations de l'onglet lorsqu'il est sélectionné
        If tabAcces.SelectedTab.Tag Is Nothing Or Not tabAcces.SelectedTab.Tag Then
            ChargeAcces()
        End If
    End Sub

    ''' <summary>
    ''' Shared by the three profile boxes and the anti-timeback box. The sender's name decides what
    ''' is propagated to the establishment's other hosts for the TSAcces application.
    ''' </summary>
    Private Sub chkHoteProfilAcces_PropagerClick(ByVal sender As Object, ByVal rec As Drawing.Rectangle) Handles chkHoteProfilAcces1.PropagerClick, chkHoteProfilAcces2.PropagerClick, chkHoteProfilAcces3.PropagerClick, chkAntiTimeBack.PropagerClick
        Dim frmPropager As New frmPropager
        Dim objProfil As frmPropager.structProfil
        objProfil.AllProfil = False
        objProfil.Check = CType(sender, ControlsLook.TS_CheckPropager).Checked
        ' The profile boxes map to the distinct bit values 1, 2 and 4. Anti-timeback sends no
        ' Value; it sets Profil to AntiTimeBack and uses its own checked state.
        Select Case sender.Name
            Case "chkHoteProfilAcces1"
                objProfil.Value = 1
            Case "chkHoteProfilAcces2"
                objProfil.Value = 2
            Case "chkHoteProfilAcces3"
                objProfil.Value = 4
            Case "chkAntiTimeBack"
                objProfil.Check = chkAntiTimeBack.Checked
                objProfil.Profil = frmPropager.structProfil.TypeProfil.AntiTimeBack
        End Select
        ' The screen area given by the check box event is captured before the propagation form
        ' runs, so that form can show the area concerned.
        frmPropager.CaptureScreen(rec)
        frmPropager.PropagerProfil(_Etab_Id, Appli.TSAcces, objProfil)
    End Sub

    ''' <summary>
    ''' Propagates the whole profile set at once (AllProfil True): the combined value from
    ''' HoteProfilAcces together with the anti-timeback state, with grpProfil captured as the
    ''' illustration.
    ''' </summary>
    Private Sub lnkPropagerProfil_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lnkPropagerProfil.Click
        Dim frmPropager As New frmPropager
        Dim objProfil As frmPropager.structProfil
        objProfil.AllProfil = True
        objProfil.Value = HoteProfilAcces()
        objProfil.Check = chkAntiTimeBack.Checked
        frmPropager.CaptureScreen(grpProfil)
        frmPropager.PropagerProfil(_Etab_Id, Appli.TSAcces, objProfil)
    End Sub

    Private Sub BoutonsAccesConfiguration_ModifierClick() Handles BoutonsAccesConfiguration.ModifierClick
        RaiseEvent ModeSaisieChanged(True)
    End Sub

    ''' <summary>
    ''' Saves only when IsSaisieValideAccesConfiguration passes. When it fails, Cancel is set on the
    ''' button bar and ModeSaisieChanged(False) is not raised.
    ''' </summary>
    Private Sub BoutonsAccesConfiguration_ValiderClick() Handles BoutonsAccesConfiguration.ValiderClick
        If IsSaisieValideAccesConfiguration() Then
            UpdateProfilAcces()

            RaiseEvent ModeSaisieChanged(False)
        Else
            Me.BoutonsAccesConfiguration.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Leaves input mode, clears the error tooltip on txtCarte3, then reloads, so any unsaved edits
    ''' are replaced by stored data.
    ''' </summary>
    Private Sub BoutonsAccesConfiguration_AnnulerClick() Handles BoutonsAccesConfiguration.AnnulerClick
        RaiseEvent ModeSaisieChanged(False)

        ResetToolTipError()

        ChargeAcces()
    End Sub

    ''' <summary>
    ''' The tab page's mouse location is tested against the bounds of the three profile boxes and
    ''' txtCarte3. A click inside any of these areas flashes the configuration button bar.
    ''' </summary>
    Private Sub tabPageAccesConfiguration_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tabPageAccesConfiguration.MouseDown
        'Clic sur les zones des boutons radio des profils
        Dim rec1 As Rectangle = chkHoteProfilAcces1.Bounds
        Dim rec2 As Rectangle = chkHoteProfilAcces2.Bounds
        Dim rec3 As Rectangle = chkHoteProfilAcces3.Bounds
        Dim reccodeacces As Rectangle = txtCarte3.Bounds
        If rec1.Contains(e.Location) OrElse rec2.Contains(e.Location) OrElse rec3.Contains(e.Location) OrElse reccodeacces.Contains(e.Location) Then
            Me.BoutonsAccesConfiguration.Flash()
        End If
    End Sub

#End Region

#Region "Accès - Historique"

    Private Sub dtAccesHisto_ValueChanged()
        SelectAccesHistorique()
    End Sub

    Private Sub chkAccesPassageValide_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAccesPassageValide.CheckedChanged
        ' A host id of -1 means no host is loaded, so toggling the filter does nothing until a
        ' host is set.
        If _Hote_Id <> -1 Then SelectAccesHistorique()
    End Sub

    Private Sub chkAccesPassageRefuse_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAccesPassageRefuse.CheckedChanged
        If _Hote_Id <> -1 Then SelectAccesHistorique()
    End Sub

    ''' <summary>
    ''' When the UseAccesPeage parameter holds the exact string "True", the account link is checked
    ''' first. If that check reports an error, the user is warned and no passage dialog opens.
    ''' </summary>
    Private Sub BoutonsAccesHistorique_AjouterClick() Handles BoutonsAccesHistorique.AjouterClick
        If Variables.ListParametre("UseAccesPeage").Parametre_Valeur = "True" Then
            If VerifConfig.VerifLiaisonCompte = VerifConfig.Result.Erreur Then
                MessageBox.Show(rmMessage.GetString("TS_HoteAcces.MsgBoxLiaisonCompteHS"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
        End If

        Dim AccesPass As New frmHotePassage

        AccesPass.Hote_Id = _Hote_Id
        AccesPass.Appli_Id = Appli.TSCantine
        AccesPass.Etab_Id = _Etab_Id
        AccesPass.SelectHoteVisible = False

        ' Cancel is set on the history button bar before the dialog opens, so it is set whatever
        ' the dialog returns.
        Me.BoutonsAccesHistorique.Cancel = True
        If AccesPass.ShowDialog() = Windows.Forms.DialogResult.OK Then
            InsertAccesPassage(AccesPass.Date_Action, AccesPass.Lecteur, AccesPass.Montant, AccesPass.Nombre, AccesPass.Detail)

            ' Widens the displayed period so the new passage falls inside it. For example, with a
            ' period from the 1st to the 30th, a passage dated the previous month moves DateDebut
            ' back to that date. Only one bound can change, and a date already inside the period
            ' changes neither bound.
            If AccesPass.Date_Action < dtAccesHisto.DateDebut Then
                dtAccesHisto.DateDebut = AccesPass.Date_Action
            ElseIf AccesPass.Date_Action > dtAccesHisto.DateFin Then
                dtAccesHisto.DateFin = AccesPass.Date_Action
            End If
            ' When the main form exists, the whole host is refreshed through it; otherwise only
            ' this control's history is reloaded.
            If Not Variables.fMain Is Nothing Then
                Variables.fMain.RefreshHote()
            Else
                SelectAccesHistorique()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Deletion needs at least one selected row and an explicit Yes; without a selection, the user
    ''' is only asked to select one.
    ''' </summary>
    Private Sub BoutonsAccesHistorique_SupprimerClick() Handles BoutonsAccesHistorique.SupprimerClick
        If grdAccesHistorique.Selected.Rows.Count > 0 Then
            If MessageBox.Show(rmMessage.GetString("TS_HoteAcces.MsgBoxSupprAccesPassage"), Application.ProductName, MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                DeleteAccesPassage()
            End If
        Else
            MessageBox.Show(rmMessage.GetString("TS_HoteAcces.MsgBoxSelectAccesPassage"), Application.ProductName, MessageBoxButtons.OK)
        End If
    End Sub

    Private Sub cmdPrintHistoAcces_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrintHistoAcces.Click

        ' A grid with no data source cannot be printed. Otherwise the grid's DataSource is assumed
        ' to be a DataSet whose second table, Tables(1), holds the history rows.
        If grdAccesHistorique.DataSource Is Nothing Then
            MessageBox.Show(rmMessage.GetString("frmAcces.MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attendre)
        'Ouvre et alimente Crystal
        Dim ds As DataSet
        Dim frmCrys As Crystal.frmCrystal
        Dim strTitreEtat As String
        Dim filexml As String = Variables.EditionDir & "\"
        Dim iState As Integer
        ds = New DataSet

        ' The report number 5016 is used both in the XML file name (EditionDir\5016.xml) and in
        ' the PrintEtat call, so the report and its data file are paired by this number.
        iState = 5016
        filexml = filexml & iState.ToString & ".xml"
        ' The table is copied because an ADO.NET DataTable can belong to only one DataSet, and the
        ' grid's DataSet still owns the original.
        ds.Tables.Add(CType(Me.grdAccesHistorique.DataSource, DataSet).Tables(1).Copy)

        If ds Is Nothing OrElse ds.Tables(0).Rows.Count = 0 Then
            MessageBox.Show(rmMessage.GetString("frmAcces.MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            Try
                'Supprime le fichier XML s'il existe
                If IO.File.Exists(filexml) Then IO.File.Delete(filexml)
                ds.WriteXml(filexml, XmlWriteMode.WriteSchema)
                frmCrys = New Crystal.frmCrystal
                strTitreEtat = "HISTORIQUE DES ACCES"
                ' The report title has two lines: the fixed heading, then the period built from
                ' the picker's start and end dates in short date format.
                strTitreEtat = strTitreEtat & ControlChars.CrLf & "Période du " & dtAccesHisto.DateDebut.ToShortDateString & " au " & dtAccesHisto.DateFin.ToShortDateString
                frmCrys.PrintEtat(iState, _Etab_Id, strTitreEtat, Data.GetHoteInfos(_Hote_Id))
                frmCrys.ShowDialog()
                frmCrys.Dispose()
            Catch ex As Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
        ' The arrow cursor is restored whether the export failed, had no rows or succeeded.
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Fleche)
    End Sub


#End Region

#Region "Accès - Droits Lecteur"

    ''' <summary>
    ''' In Consultation mode no cell can be activated. In edit mode, Tarif_Id is blocked on rows
    ''' whose select_lecteur is not ticked, so a tariff only goes with a selected reader. Column
    ''' keys are compared case-insensitively through ToUpper.
    ''' </summary>
    Private Sub grdAccesLecteur_BeforeCellActivate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableCellEventArgs) Handles grdAccesLecteur.BeforeCellActivate
        If BoutonsAccesLecteur.ModeEdit = ControlsLook.ModeEdit.Consultation Then
            e.Cancel = True
        ElseIf e.Cell.Column.Key.ToUpper = "Tarif_Id".ToUpper AndAlso Not e.Cell.Row.Cells("select_lecteur").Value Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' CellChange fires before the value is committed, so the cell's Text is tested. Unticking
    ''' select_lecteur clears the row's Tarif_Id, so an unselected reader keeps no tariff.
    ''' </summary>
    Private Sub grdAccesLecteur_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdAccesLecteur.CellChange
        If e.Cell.Column.Key.ToUpper = "select_lecteur".ToUpper Then
            If e.Cell.Text = "False" Then
                e.Cell.Row.Cells("Tarif_Id").Value = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' Data is written only when the bar is in Modifier mode. In either case a successful
    ''' validation returns the grid to Consultation and ends input mode.
    ''' </summary>
    Private Sub BoutonsAccesLecteur_ValiderClick() Handles BoutonsAccesLecteur.ValiderClick
        If Me.IsSaisieValideAccesLecteur Then
            If BoutonsAccesLecteur.ModeEdit = ControlsLook.ModeEdit.Modifier Then UpdateHoteLecteur()

            grdAccesLecteur.ModeEdit = ControlsLook.ModeEdit.Consultation
            RaiseEvent ModeSaisieChanged(False)
        Else
            Me.BoutonsAccesLecteur.Cancel = True
        End If
    End Sub

    Private Sub BoutonsAccesLecteur_AnnulerClick() Handles BoutonsAccesLecteur.AnnulerClick
        grdAccesLecteur.ModeEdit = ControlsLook.ModeEdit.Consultation
        RaiseEvent ModeSaisieChanged(False)

        ChargeAcces()
    End Sub

    ''' <summary>
    ''' Opens the weekly grid editor for the first selected reader row. Index 0 to 6 follow the
    ''' columns from Lun to Dim for both the time grid and the valid zones.
    ''' </summary>
    Private Sub cmdGrille_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGrille.Click
        Dim Grille(6) As String
        Dim ZoneValide(6) As String

        Dim frmAccesGrille As New frmAccesGrille

        If grdAccesLecteur.Selected.Rows.Count > 0 Then
            With grdAccesLecteur.Selected.Rows(0)
                frmAccesGrille.Hote_Id = _Hote_Id
                frmAccesGrille.Lecteur_Id = .Cells("Lecteur_Id").Value

                Grille(0) = .Cells("Grille_Lun").Value
                Grille(1) = .Cells("Grille_Mar").Value
                Grille(2) = .Cells("Grille_Mer").Value
                Grille(3) = .Cells("Grille_Jeu").Value
                Grille(4) = .Cells("Grille_Ven").Value
                Grille(5) = .Cells("Grille_Sam").Value
                Grille(6) = .Cells("Grille_Dim").Value
                frmAccesGrille.Valeur = Grille

                ZoneValide(0) = .Cells("ZoneValide_Lun").Value
                ZoneValide(1) = .Cells("ZoneValide_Mar").Value
                ZoneValide(2) = .Cells("ZoneValide_Mer").Value
                ZoneValide(3) = .Cells("ZoneValide_Jeu").Value
                ZoneValide(4) = .Cells("ZoneValide_Ven").Value
                ZoneValide(5) = .Cells("ZoneValide_Sam").Value
                ZoneValide(6) = .Cells("ZoneValide_Dim").Value
                frmAccesGrille.ZoneValide = ZoneValide
                frmAccesGrille.Titre = .Cells("Lecteur_Lib").Value
                ' A row whose reader is not selected opens with Visu True; a selected reader opens
                ' with Visu False.
                If .Cells("Select_Lecteur").Value Then
                    frmAccesGrille.Visu = False
                Else
                    frmAccesGrille.Visu = True
                End If
                frmAccesGrille.ShowDialog()

                ' The editor's values are copied back whatever way the dialog closes. UpdateData
                ' then commits them to the grid's data source, and the recap is rebuilt only for a
                ' selected reader.
                .Cells("Grille_Lun").Value = frmAccesGrille.Valeur(0)
                .Cells("Grille_Mar").Value = frmAccesGrille.Valeur(1)
                .Cells("Grille_Mer").Value = frmAccesGrille.Valeur(2)
                .Cells("Grille_Jeu").Value = frmAccesGrille.Valeur(3)
                .Cells("Grille_Ven").Value = frmAccesGrille.Valeur(4)
                .Cells("Grille_Sam").Value = frmAccesGrille.Valeur(5)
                .Cells("Grille_Dim").Value = frmAccesGrille.Valeur(6)
                grdAccesLecteur.UpdateData()

                If .Cells("Select_Lecteur").Value Then SelectRecapLecteur()
            End With
        Else
            MessageBox.Show(rmMessage.GetString("TS_HoteAcces.MsgBoxSelectAccesLecteur"), Application.ProductName, MessageBoxButtons.OK)
        End If
    End Sub

    ''' <summary>
    ''' Builds two dictionaries keyed by Lecteur_Id from the recap grid: reader labels and their
    ''' seven-day grids. A row is kept when Select_Lecteur holds any non-null value, False included.
    ''' A repeated Lecteur_Id would make Dictionary.Add throw.
    ''' </summary>
    Private Sub cmdVisualiserRecap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdVisualiserRecap.Click
        Dim dicLecteurs As New Dictionary(Of Integer, String)
        Dim dicGrilles As New Dictionary(Of Integer, String())

        Dim row As UltraGridRow
        For Each row In grdRecapLecteur.Rows
            If Not IsDBNull(row.Cells("Select_Lecteur").Value) Then
                Dim Grille(6) As String
                Grille(0) = row.Cells("Grille_Lun").Value
                Grille(1) = row.Cells("Grille_Mar").Value
                Grille(2) = row.Cells("Grille_Mer").Value
                Grille(3) = row.Cells("Grille_Jeu").Value
                Grille(4) = row.Cells("Grille_Ven").Value
                Grille(5) = row.Cells("Grille_Sam").Value
                Grille(6) = row.Cells("Grille_Dim").Value

                dicLecteurs.Add(row.Cells("Lecteur_Id").Value, row.Cells("Lecteur_Lib").Value)
                dicGrilles.Add(row.Cells("Lecteur_Id").Value, Grille)
            End If
        Next

        Dim frmHoteRecapDroits As New frmHoteRecapDroits
        frmHoteRecapDroits.TitreHote = _Hote_Elenom & " " & _Hote_Elepre
        frmHoteRecapDroits.Lecteurs = dicLecteurs
        frmHoteRecapDroits.Grilles = dicGrilles

        frmHoteRecapDroits.ShowDialog()
    End Sub

    ''' <summary>
    ''' Lets the user pick target hosts, with the blocked, hidden and deleted filters all switched
    ''' off, then copies this host's reader rights to each one after confirmation. The grid is
    ''' captured first so the confirmation form can show it.
    ''' </summary>
    Private Sub lnkPropagerLecteur_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lnkPropagerLecteur.Click
        Dim frmHoteSelect As New frmHoteSelect

        Dim frmPropager As New frmPropager

        frmPropager.CaptureScreen(grdAccesLecteur)
        With frmHoteSelect
            .FiltreFicheBloque = False
            .FiltreFicheCache = False
            .FiltreFicheSupprime = False
            .Etab_Id = Etab_Id
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                If .Valeur.Trim <> "" Then
                    Dim lstHote() As String = Nothing
                    Dim iCount As Integer
                    ' Valeur is a comma-separated id list, so "12,15,20" gives three hosts, and 3
                    ' replaces [NBHOTES] in the confirmation message.
                    lstHote = .Valeur.Split(",")
                    frmPropager.Message = rmMessage.GetString("TS_HoteAcces.MsgBoxPropagerProfil").Replace("[NBHOTES]", lstHote.Length.ToString)
                    If frmPropager.ShowDialog() = DialogResult.Yes Then
                        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attendre)
                        ' All selected hosts are updated inside a single transaction. A failed
                        ' update triggers a rollback; when even the rollback fails, the error is
                        ' shown and control jumps to Retour so the wait cursor is still restored.
                        If Variables.BDD.Open Then
                            If Variables.BDD.BeginTransaction Then
                                For iCount = 0 To lstHote.Length - 1
                                    If Not UpdateDroitsLecteur(lstHote(iCount)) Then
                                        If Not Variables.BDD.RollbackTransaction() Then
                                            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                            GoTo Retour
                                        End If
                                    End If
                                Next

                                If Variables.BDD.CommitTransaction() Then
                                    MessageBox.Show(rmGeneral.GetString("MsgBoxOperationTermine"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    If Not Variables.BDD.Close Then MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Else
                                    MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End If
                            Else
                                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        Else
                            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                    End If
Retour:
                    Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Fleche)
                End If
            End If
        End With

        frmHoteSelect.Dispose()
        frmHoteSelect = Nothing
    End Sub

    ''' <summary>
    ''' Group changes are saved with no prior validation, then the grid returns to Consultation,
    ''' input mode ends, and the data is reloaded.
    ''' </summary>
    Private Sub BoutonsGroupe_ValiderClick() Handles BoutonsGroupe.ValiderClick

        UpdateGroupeHote()
        grdGroupe.ModeEdit = ControlsLook.ModeEdit.Consultation
        RaiseEvent ModeSaisieChanged(False)

        ChargeAcces()
    End Sub

    Private Sub BoutonsGroupe_AnnulerClick() Handles BoutonsGroupe.AnnulerClick
        grdGroupe.ModeEdit = ControlsLook.ModeEdit.Consultation
        RaiseEvent ModeSaisieChanged(False)

        ChargeAcces()
    End Sub

    Private Sub grdAccesLecteur_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grdAccesLecteur.MouseDown
        Me.BoutonsAccesLecteur.Flash()
    End Sub

    ''' <summary>
    ''' Attached to grdGroupe's MouseDown, so clicks on the group grid flash the group button bar.
    ''' </summary>
    Private Sub grdRecapLecteur_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grdGroupe.MouseDown
        Me.BoutonsGroupe.Flash()
    End Sub

    ''' <summary>
    ''' Only the Selection column can be activated, and only while the group bar is out of
    ''' Consultation mode.
    ''' </summary>
    Private Sub grdGroupe_BeforeCellActivate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableCellEventArgs) Handles grdGroupe.BeforeCellActivate
        If BoutonsGroupe.ModeEdit = ControlsLook.ModeEdit.Consultation Then
            e.Cancel = True
        ElseIf e.Cell.Column.Key.ToUpper <> "Selection".ToUpper Then
            e.Cancel = True
        End If
    End Sub

#End Region

#Region "Accès - Permis"
    ''' <summary>
    ''' Opens the permits dialog for this host under the TSAcces application, with its
    ''' establishment, host type and pass-card flag.
    ''' </summary>
    Private Sub cmdAccesPermis_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAccesPermis.Click
        Dim formPermis As New frmAccesPermis
        formPermis.Etab_Id = _Etab_Id
        formPermis.Appli_Id = Appli.TSAcces
        formPermis.Hote_Id = _Hote_Id
        formPermis.Hote_Elecom = _Hote_EleCom
        formPermis.Carte_Pass = _Carte_Pass
        formPermis.ShowDialog()
    End Sub
#End Region

#Region "functions privées"

    ''' <summary>
    ''' Shows an error tooltip at the centre of the control. For a control with Left 100, Width 40,
    ''' Top 20 and Height 20, the point is (120, 30). That point is converted to screen coordinates
    ''' from tabPageAccesConfiguration, which treats the control's position as relative to that
    ''' page.
    ''' </summary>
    Private Sub ToolTipError(ByVal ErrorMessage As String, ByVal ctrl As Control)
        ToolTip.SetUltraToolTip(ctrl, New UltraToolTipInfo(ErrorMessage, ToolTipImage.Error, "Erreur de saisie", DefaultableBoolean.True))
        ToolTip.ShowToolTip(ctrl, tabPageAccesConfiguration.PointToScreen(New Point(ctrl.Left + ctrl.Width / 2, ctrl.Top + ctrl.Height / 2)))
    End Sub

    ''' <summary>
    ''' Clears the tooltip only on txtCarte3, the control that the configuration cancel path resets.
    ''' </summary>
    Private Sub ResetToolTipError()
        ToolTip.SetUltraToolTip(txtCarte3, Nothing)
    End Sub

#End Region


End Class
