' Implements a user control that shows and edits one host's reservations (rows of RSV_Passage) and
' the host's reservation profile mask (TSF_HoteProfil) on two tabs, Historique and Configuration.
' The host is chosen through Hote_Id, where -1 means none; the tab-change, filter and period
' handlers do nothing in that state. Tabs load lazily: ChargeReservation sets the selected tab's
' Tag to True, SelectedTabChanged reloads only tabs whose Tag is not True, and ResetTab clears
' every Tag so the next selection reloads. In the history tab, identical passages are grouped into
' one grid row that carries their id list and count. Inserts, updates, deletes and repeats write
' through BDD and then re-run SelectListeReservationPassage, while ModeSaisieChanged reports
' entering (True) and leaving (False) an edit.
Imports System.IO
Imports VELRELIA.ControlsLook
Imports VELRELIA.DataClass
Imports VELRELIA.Database
Imports VELRELIA.Conversion
Imports VELRELIA.Affichage
Imports VELRELIA.Crystal
Imports VELRELIA.Ressources
Imports VELRELIA.[Global]
Imports VELRELIA.Forms

Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinMaskedEdit

Public Class TS_HoteReserv

#Region "Membres privés"
    ''' <summary>
    ''' Only forwarded to frmAccesPermis; nothing else in this control reads it.
    ''' </summary>
    Private _Carte_Pass As Boolean = False
    ''' <summary>
    ''' -1 means no host is loaded; the tab-change, filter and period handlers test for it before
    ''' querying the database.
    ''' </summary>
    Private _Hote_Id As Integer = -1
    ''' <summary>
    ''' Only forwarded to frmAccesPermis.
    ''' </summary>
    Private _Hote_EleCom As TypeHote
    ''' <summary>
    ''' Establishment passed to every SavePassage call, to the presence checks, to the access and
    ''' repeat dialogs, to profile propagation and to the printed report.
    ''' </summary>
    Private _Etab_Id As Integer
    ''' <summary>
    ''' Stored and exposed through its property only; no code here reads it.
    ''' </summary>
    Private _Hote_Fiche_Bloque As Boolean

    'Ressources
    Private rmMessage As New System.Resources.ResourceManager("VELRELIA.Ressources.Message_TSReserv", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private rmLibelle As New System.Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSReserv", GetType(VELRELIA.Ressources.Ressources).Assembly)

    'Tab Reservation Profil
    Private HoteProfil_Id As Integer

#End Region

#Region "Propriétés"
    Public Property Carte_Pass() As Boolean
        Get
            Return _Carte_Pass
        End Get
        Set(ByVal Value As Boolean)
            _Carte_Pass = Value
        End Set
    End Property

    Public Property Hote_Id() As Integer
        Get
            Return _Hote_Id
        End Get
        Set(ByVal Value As Integer)
            _Hote_Id = Value
        End Set
    End Property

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

    Public Property Hote_Fiche_Bloque() As Boolean
        Get
            Return _Hote_Fiche_Bloque
        End Get
        Set(ByVal Value As Boolean)
            _Hote_Fiche_Bloque = Value
        End Set
    End Property
#End Region

#Region "Evènements"
    ''' <summary>
    ''' Raised with True when a reservation or configuration edit starts and with False when it is
    ''' validated or cancelled, so the containing form can follow the edit state.
    ''' </summary>
    Public Event ModeSaisieChanged(ByVal Saisie As Boolean)
#End Region


#Region "Tab Historique et Réservation"
    ''' <summary>
    ''' Sets the initial history period at run time only; the DesignMode test keeps it from running
    ''' while the control is shown in the designer.
    ''' </summary>
    Private Sub TS_HoteReserv_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not Me.DesignMode Then
            dtReservHisto.InitPeriode(TS_Periode.InitDate.Jour)
        End If
    End Sub

    Private Sub tabReservation_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles tabReservation.SelectedTabChanged
        'Charge ou non le tab
        If _Hote_Id <> -1 AndAlso (tabReservation.SelectedTab.Tag Is Nothing Or Not tabReservation.SelectedTab.Tag) Then
            ChargeReservation()
        End If
    End Sub

    ''' <summary>
    ''' Opens the access-rights dialog modally for the current host, in the reservation application
    ''' context, passing along the stored host values.
    ''' </summary>
    Private Sub cmdAccesPermis_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAccesPermis.Click
        Dim frmAccesPermis As New Forms.frmAccesPermis
        frmAccesPermis.Etab_Id = _Etab_Id
        frmAccesPermis.Appli_Id = Appli.Reserv
        frmAccesPermis.Hote_Id = _Hote_Id
        frmAccesPermis.Hote_EleCom = _Hote_EleCom
        frmAccesPermis.Carte_Pass = _Carte_Pass

        frmAccesPermis.ShowDialog()
    End Sub
#End Region

#Region "Tab Réservation"
    ''' <summary>
    ''' The valid and refused filters and the period all feed the WHERE clause of
    ''' SelectListeReservationPassage, so any change re-queries the grid when a host is loaded.
    ''' </summary>
    Private Sub chkReservPassageValide_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkReservPassageValide.CheckedChanged
        If _Hote_Id <> -1 Then SelectListeReservationPassage()
    End Sub

    Private Sub chkReservPassageRefuse_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkReservPassageRefuse.CheckedChanged
        If _Hote_Id <> -1 Then SelectListeReservationPassage()
    End Sub

    Private Sub dtReservHisto_ValueChanged() Handles dtReservHisto.ValueChanged
        If _Hote_Id <> -1 Then SelectListeReservationPassage()
    End Sub

    ''' <summary>
    ''' Borne cells are unbound; a cell that AfficheBornesReservation blanked to "" belongs to a
    ''' terminal the row's application does not use. Rows with Passage_Ok False (refused passages)
    ''' are read-only as a whole, while a null Passage_Ok counts as not refused.
    ''' </summary>
    Private Sub grdReservationPassage_BeforeCellActivate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableCellEventArgs) Handles grdReservationPassage.BeforeCellActivate
        'Empeche l'activation des bornes de réservation vide
        If Not e.Cell.Column.IsBound AndAlso e.Cell.Column.Key.StartsWith("Bornes") AndAlso e.Cell.Value = "" Then
            e.Cancel = True
        End If

        'désactive la modification des lignes de passage refusé
        If Not IsDBNull(e.Cell.Row.Cells("Passage_Ok").Value) AndAlso Not e.Cell.Row.Cells("Passage_Ok").Value Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' When the application changes, the usage choices must follow it: the id is recovered from the
    ''' display text through the value list, the usage list is replaced and reset to its first
    ''' entry, and the borne cells are rebuilt for the new terminal count.
    ''' </summary>
    Private Sub grdReservationPassage_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdReservationPassage.CellChange
        If e.Cell.Column.Key.ToUpper = "Appli_Id".ToUpper Then
            Dim Appli_Id As Integer
            Dim Usage As Infragistics.Win.ValueList

            Appli_Id = ListAppliReservation.ValueListItems.Item(ListAppliReservation.FindStringExact(e.Cell.Row.Cells("Appli_Id").Text)).DataValue
            Usage = ListeUsage(Appli_Id)

            e.Cell.Row.Cells("Passage_Usage").ValueList = Usage
            e.Cell.Row.Cells("Passage_Usage").Value = Usage.ValueListItems.Item(0).DataValue

            'Affiche le nombre de bornes de réservation
            AfficheBornesReservation(Appli_Id, e.Cell.Row)
        End If
    End Sub

    ''' <summary>
    ''' A new row has no application yet, so a null Appli_Id is taken as 0; AfficheBornesReservation
    ''' then finds no terminals for id 0 and leaves every borne cell blank.
    ''' </summary>
    Private Sub grdReservationPassage_AfterRowInsert(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles grdReservationPassage.AfterRowInsert
        Dim Appli_Id As Integer
        Dim Usage As Infragistics.Win.ValueList

        Appli_Id = IIf(IsDBNull(e.Row.Cells.Item("Appli_Id").Value), 0, e.Row.Cells.Item("Appli_Id").Value)
        Usage = ListeUsage(Appli_Id)

        e.Row.Cells("Passage_Usage").ValueList = Usage

        'Affiche le nombre de bornes de réservation
        AfficheBornesReservation(Appli_Id, e.Row)
    End Sub

    ''' <summary>
    ''' Appends one reservation row with defaults and puts the cursor in its reserved-for cell.
    ''' Repeat is disabled while editing and the quantity column is forced visible so NbReserv can
    ''' be typed.
    ''' </summary>
    Private Sub BoutonsReservationPassage_AjouterClick() Handles BoutonsReservationPassage.AjouterClick
        Dim Appli_Id As Integer
        Dim Usage As Infragistics.Win.ValueList
        Dim NewRow As Infragistics.Win.UltraWinGrid.UltraGridRow = Nothing

        grdReservationPassage.ModeEdit = ModeEdit.Aujouter
        cmdRepeter.Enabled = False

        If grdReservationPassage.Bands.Count > 0 AndAlso grdReservationPassage.Bands(0).Columns.Exists("NbReserv") Then
            grdReservationPassage.Bands(0).Columns.Item("NbReserv").Hidden = False
        End If

        RaiseEvent ModeSaisieChanged(True)

        NewRow = grdReservationPassage.Bands(0).AddNew()
        NewRow.Cells("Appli_Id").Value = 1L 'Accueil / Portail

        ' The id is read back through the value list's display text, the same path CellChange
        ' uses, so it matches the entry the grid actually shows.
        Appli_Id = ListAppliReservation.ValueListItems.Item(ListAppliReservation.FindStringExact(NewRow.Cells("Appli_Id").Text)).DataValue
        Usage = ListeUsage(Appli_Id)

        NewRow.Cells("Passage_Usage").ValueList = Usage

        'Affiche le nombre de bornes de réservation
        AfficheBornesReservation(Appli_Id, NewRow)

        NewRow.Cells("Passage_Usage").Value = 3L 'Repas
        ' A manual row carries the manual label as its reservation terminal and that cell cannot
        ' be edited, matching how SelectListeReservationPassage labels manual rows.
        NewRow.Cells("Passage_Reserv_Manuel").Value = True
        NewRow.Cells("Passage_Borne_Reserv").Value = rmLibelle.GetString("TS_HoteReserv.passage_reserv_manuel")
        NewRow.Cells("Passage_Borne_Reserv").Activation = Activation.NoEdit
        ' Reserved-on uses the same dd/MM/yy HH:mm shape as the grouped query output; reserved-for
        ' defaults to today.
        NewRow.Cells("Passage_Reserv_Le").Value = Format(Now(), "dd/MM/yy HH:mm")
        NewRow.Cells("Passage_Reserv_Pour").Value = Format(Now(), "dd/MM/yy")
        ' NbReserv is the number of RSV_Passage rows InsertReservationPassage will create for this
        ' line.
        NewRow.Cells("NbReserv").Value = 1

        grdReservationPassage.CellFocus(NewRow.Index, "Passage_Reserv_Pour")
        grdReservationPassage.PerformAction(UltraGridAction.EnterEditMode, False, False)
    End Sub

    ''' <summary>
    ''' Edits happen in place on the grouped rows; UpdateReservationPassage later writes every row
    ''' whose DataChanged is set.
    ''' </summary>
    Private Sub BoutonsReservationPassage_ModifierClick() Handles BoutonsReservationPassage.ModifierClick
        grdReservationPassage.ModeEdit = ModeEdit.Modifier
        cmdRepeter.Enabled = False

        If grdReservationPassage.Bands.Count > 0 AndAlso grdReservationPassage.Bands(0).Columns.Exists("NbReserv") Then
            grdReservationPassage.Bands(0).Columns.Item("NbReserv").Hidden = False
        End If

        RaiseEvent ModeSaisieChanged(True)
    End Sub

    ''' <summary>
    ''' Builds one confirmation text that lists each selected grouped row with its count, its manual
    ''' flag, its usage and its day, then lets the answer choose full or partial deletion.
    ''' </summary>
    Private Sub BoutonsReservationPassage_SupprimerClick() Handles BoutonsReservationPassage.SupprimerClick
        Dim MsgReponse As DialogResult
        Dim NbReservations As Integer
        Dim NbReservationsTotal As Integer
        Dim Msg As String
        Dim Row As Infragistics.Win.UltraWinGrid.UltraGridRow

        If grdReservationPassage.Selected.Rows.Count > 0 Then
            NbReservationsTotal = 0
            Msg = rmMessage.GetString("TS_HoteReserv.MsgBoxSupprReservationPassage")

            'Affiche le message de confirmation de suppression
            NbReservations = 0
            ' réservation(s) pour le 29/11/2004
            For Each Row In grdReservationPassage.Selected.Rows
                NbReservations = Row.Cells("NbReserv").Value
                NbReservationsTotal += NbReservations

                ' The resource key gets the "Pluriel" suffix when the row stands for more than one
                ' reservation, and [NBRESERV] is replaced by that count.
                Msg += vbNewLine & " - " & rmMessage.GetString("TS_HoteReserv.MsgBoxSupprReservationPassage2" & IIf(NbReservations = 1, "", "Pluriel")).Replace("[NBRESERV]", NbReservations) & " "
                If Row.Cells("Passage_Reserv_Manuel").Value Then Msg += rmMessage.GetString("TS_HoteReserv.MsgBoxSupprReservationPassage3" & IIf(NbReservations = 1, "", "Pluriel")) & " "
                Msg += rmMessage.GetString("TS_HoteReserv.MsgBoxSupprReservationPassage4").Replace("[USAGE]", Row.Cells("Passage_Usage").Text).Replace("[RESERV_POUR]", Row.Cells("Passage_Reserv_Pour").Text)
            Next

            Msg += vbNewLine & vbNewLine & rmMessage.GetString("TS_HoteReserv.MsgBoxSupprReservationPassage5")

            ' Example: two selected rows with NbReserv 3 and 1 give a total of 4, more than the 2
            ' rows, so the extra paragraph is added and No means remove one reservation per row.
            ' When every count is 1 the totals are equal and No deletes nothing.
            If NbReservationsTotal > grdReservationPassage.Selected.Rows.Count Then
                Msg += vbNewLine & vbNewLine & vbNewLine & rmMessage.GetString("TS_HoteReserv.MsgBoxSupprReservMultipleOu1Seule")
            End If

            MsgReponse = MessageBox.Show(Msg, Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning)
            ' Yes deletes every passage of each selected row; No deletes one passage per row only
            ' in the multiple case; Cancel, or No without multiples, leaves the data untouched.
            If MsgReponse = DialogResult.Yes OrElse (MsgReponse = DialogResult.No AndAlso NbReservationsTotal > grdReservationPassage.Selected.Rows.Count) Then
                'Supprime les réservations
                DeleteReservationPassage(CBool(If(MsgReponse = DialogResult.No AndAlso NbReservationsTotal > grdReservationPassage.Selected.Rows.Count, 1, 0)))
            End If
        Else
            MessageBox.Show(rmMessage.GetString("TS_HoteReserv.MsgBoxSelectReservationPassage"), Application.ProductName, MessageBoxButtons.OK)
        End If
    End Sub

    ''' <summary>
    ''' IsSaisieValideReservationPassage focuses the offending cell itself. On success the button
    ''' bar's mode chooses insert or update, then edit mode ends, Repeat is re-enabled and the event
    ''' reports the end of the edit.
    ''' </summary>
    Private Sub BoutonsReservationPassage_ValiderClick() Handles BoutonsReservationPassage.ValiderClick
        If IsSaisieValideReservationPassage() Then
            If Me.BoutonsReservationPassage.ModeEdit = ModeEdit.Aujouter Then
                'Valide la saisie de la réservation
                InsertReservationPassage()
            ElseIf Me.BoutonsReservationPassage.ModeEdit = ModeEdit.Modifier Then
                UpdateReservationPassage()
            End If

            grdReservationPassage.ModeEdit = ModeEdit.Aucun
            cmdRepeter.Enabled = True
            RaiseEvent ModeSaisieChanged(False)
        Else
            ' On refused input the grid keeps its edit mode and Repeat stays disabled; Cancel is
            ' set on the button bar.
            BoutonsReservationPassage.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Re-querying discards any unsaved cell edits and any appended row.
    ''' </summary>
    Private Sub BoutonsReservationPassage_AnnulerClick() Handles BoutonsReservationPassage.AnnulerClick
        grdReservationPassage.ModeEdit = ModeEdit.Aucun
        cmdRepeter.Enabled = True
        RaiseEvent ModeSaisieChanged(False)

        SelectListeReservationPassage()
    End Sub

    ''' <summary>
    ''' Repeating needs exactly one selected row that is not a refused passage; a null Passage_Ok is
    ''' accepted.
    ''' </summary>
    Private Sub cmdRepeter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRepeter.Click
        If grdReservationPassage.Selected.Rows.Count = 1 AndAlso _
        (IsDBNull(grdReservationPassage.Selected.Rows.Item(0).Cells("Passage_Ok").Value) OrElse _
            grdReservationPassage.Selected.Rows.Item(0).Cells("Passage_Ok").Value) Then

            Dim dlgReservRepeter As New frmReservRepeter
            dlgReservRepeter.Jour = grdReservationPassage.Selected.Rows.Item(0).Cells("Passage_Reserv_Pour").Value
            dlgReservRepeter.Hote_Id = _Hote_Id
            dlgReservRepeter.Etab_Id = _Etab_Id
            dlgReservRepeter.Appli_Id = grdReservationPassage.Selected.Rows.Item(0).Cells("Appli_Id").Value
            dlgReservRepeter.NbReservations = grdReservationPassage.Selected.Rows.Item(0).Cells("NbReserv").Value

            If dlgReservRepeter.ShowDialog = DialogResult.OK Then
                ' A Date compared with Nothing is tested against the default date, so an unset end
                ' date selects the same-day repeat instead of the weekly one.
                If dlgReservRepeter.DateFin <> Nothing Then
                    RepeteReservationPassage(grdReservationPassage.Selected.Rows.Item(0), dlgReservRepeter.JoursAReserver, dlgReservRepeter.DateFin, dlgReservRepeter.NbReservations)
                Else
                    RepeteReservationPassage(grdReservationPassage.Selected.Rows.Item(0), dlgReservRepeter.NbReservations)
                End If

                ' The history period is widened up to the repeat end so the new reservations
                ' appear after the reload.
                If dtReservHisto.DateFin < dlgReservRepeter.DateFin Then dtReservHisto.DateFin = dlgReservRepeter.DateFin
                SelectListeReservationPassage()
            End If
        Else
            MessageBox.Show(rmMessage.GetString("TS_HoteReserv.MsgBoxSelectReservationPassage"), Application.ProductName, MessageBoxButtons.OK)
        End If
    End Sub

    ''' <summary>
    ''' Prints the history shown: EditionHistoReserv converts the grid data, the result is written
    ''' with its schema to an XML file in EditionDir named after the report number, and frmCrystal
    ''' prints that report.
    ''' </summary>
    Private Sub cmdPrintHistoReserv_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrintHistoReserv.Click
        If grdReservationPassage.DataSource Is Nothing Then
            MessageBox.Show(rmMessage.GetString("frmReserv.MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            Dim TabLoad As DataSet
            Dim sEtat As String
            Dim NumEtat As Integer

            Cursor.Current = Curseur(Curseurs.ThreadEnCours_Win2K)

            '------------------------
            'Chargement des données
            '------------------------
            sEtat = EditionDir & "\"

            TabLoad = EditionHistoReserv()
            NumEtat = 5017

            sEtat += NumEtat.ToString & ".xml"
            If TabLoad Is Nothing OrElse TabLoad.Tables(0).Rows.Count = 0 Then
                MessageBox.Show(rmMessage.GetString("frmReserv.MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ' The previous XML file is removed before writing so the report never reads older
                ' data; a file or report error is shown and the cursor is still reset afterwards.
                Try
                    'Suppression du fichier Temporaire (XML)
                    If File.Exists(sEtat) Then File.Delete(sEtat)

                    'Création du fichier Temporaire (XML)
                    TabLoad.WriteXml(sEtat, XmlWriteMode.WriteSchema)

                    Dim frmEdition As New frmCrystal
                    Dim sTitre As String
                    Dim Arguments As Hashtable
                    sTitre = "HISTORIQUE DES RESERVATIONS"
                    sTitre += vbNewLine & "Période du " & dtReservHisto.DateDebut.ToShortDateString & " au " & dtReservHisto.DateFin.ToShortDateString

                    Arguments = GetHoteInfos(_Hote_Id)
                    ' The report hides its quantity column exactly when the grid currently hides
                    ' NbReserv.
                    Arguments.Add("bCacherQuantite", grdReservationPassage.Bands(0).Columns.Item("NbReserv").Hidden)

                    frmEdition.PrintEtat(NumEtat, _Etab_Id, sTitre, Arguments)
                    frmEdition.ShowDialog()
                    frmEdition.Dispose()

                Catch ex As Exception
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If

            Cursor.Current = Curseur(Curseurs.Normal)
        End If
    End Sub
#End Region

#Region "Tab Configuration"
    ''' <summary>
    ''' While option 1 is checked the five other options are disabled; their checked states are kept
    ''' but cannot be changed.
    ''' </summary>
    Private Sub chkHoteProfilReservation1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkHoteProfilReservation1.CheckedChanged
        chkHoteProfilReservation2.Enabled = Not (chkHoteProfilReservation1.Checked)
        chkHoteProfilReservation3.Enabled = Not (chkHoteProfilReservation1.Checked)
        chkHoteProfilReservation4.Enabled = Not (chkHoteProfilReservation1.Checked)
        chkHoteProfilReservation5.Enabled = Not (chkHoteProfilReservation1.Checked)
        chkHoteProfilReservation6.Enabled = Not (chkHoteProfilReservation1.Checked)
    End Sub

    ''' <summary>
    ''' Propagates one option to other hosts: the sender's name picks that option's single weight,
    ''' the same weights HoteProfilReservation uses, and AllProfil False tells frmPropager that only
    ''' this value and its checked state apply.
    ''' </summary>
    Private Sub chkHoteProfilReservation_PropagerClick(ByVal sender As Object, ByVal rec As System.Drawing.Rectangle) Handles chkHoteProfilReservation6.PropagerClick, chkHoteProfilReservation5.PropagerClick, chkHoteProfilReservation4.PropagerClick, chkHoteProfilReservation3.PropagerClick, chkHoteProfilReservation2.PropagerClick, chkHoteProfilReservation1.PropagerClick
        Dim Propager As New frmPropager
        Dim _Profil As frmPropager.structProfil

        ' Assigning Nothing resets every field of the structure before the used ones are filled
        ' in.
        _Profil = Nothing
        _Profil.AllProfil = False
        _Profil.Check = CType(sender, TS_CheckPropager).Checked

        Select Case sender.Name
            Case "chkHoteProfilReservation1" : _Profil.Value = 1 'Réservation
            Case "chkHoteProfilReservation2" : _Profil.Value = 2 'Réserver ses repas à l'Intendance
            Case "chkHoteProfilReservation3" : _Profil.Value = 4 'Autoriser la réservation multiple pour un même repas
            Case "chkHoteProfilReservation4" : _Profil.Value = 8 'Autorisé à réserver un repas non prévu
            Case "chkHoteProfilReservation5" : _Profil.Value = 16 'Débiter le repas lors de la réservation
            Case "chkHoteProfilReservation6" : _Profil.Value = 32 'Autoriser à réserver sur solde insuffisant
        End Select

        Propager.CaptureScreen(rec)
        Propager.PropagerProfil(_Etab_Id, Appli.Reserv, _Profil)
    End Sub

    ''' <summary>
    ''' Propagates the whole profile mask at once; the captured screen area is the union of the
    ''' configuration group and the first checkbox.
    ''' </summary>
    Private Sub lnkPropagerProfil_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lnkPropagerProfil.Click
        Dim Propager As New frmPropager
        Dim recChkPropager As Rectangle
        Dim _Profil As frmPropager.structProfil

        _Profil = Nothing
        recChkPropager = grpConfigReserv.RectangleToScreen(grpConfigReserv.ClientRectangle)
        recChkPropager = Rectangle.Union(recChkPropager, chkHoteProfilReservation1.RectangleToScreen(chkHoteProfilReservation1.ClientRectangle))

        _Profil.AllProfil = True
        _Profil.Value = HoteProfilReservation()
        Propager.CaptureScreen(recChkPropager)
        Propager.PropagerProfil(_Etab_Id, Appli.Reserv, _Profil)
    End Sub

    Private Sub BoutonsReservationConfiguration_ModifierClick() Handles BoutonsReservationConfiguration.ModifierClick
        RaiseEvent ModeSaisieChanged(True)
    End Sub

    ''' <summary>
    ''' Validation writes the mask built from the checkboxes, while cancelling reloads the tab so
    ''' the boxes show the stored values again.
    ''' </summary>
    Private Sub BoutonsReservationConfiguration_ValiderClick() Handles BoutonsReservationConfiguration.ValiderClick
        UpdateProfilReservation()
        RaiseEvent ModeSaisieChanged(False)
    End Sub

    Private Sub BoutonsReservationConfiguration_AnnulerClick() Handles BoutonsReservationConfiguration.AnnulerClick
        ChargeReservation()
        RaiseEvent ModeSaisieChanged(False)
    End Sub

    ''' <summary>
    ''' A click within the configuration group's bounds flashes the configuration button bar.
    ''' </summary>
    Private Sub tabPageReservationConfiguration_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tabPageReservationConfiguration.MouseDown, grpConfigReserv.MouseDown
        If grpConfigReserv.Bounds.Contains(e.Location) Then BoutonsReservationConfiguration.Flash()
    End Sub

#End Region

    ''' <summary>
    ''' Applies the user's rights to the history tab and its buttons, resets the edit state and
    ''' Repeat, then fills the grid.
    ''' </summary>
    Private Sub ChargeTabPageHistorique()
        Autorisation.AccesTab(Droit.Reserv_Histo_Reserv, tabReservation.Tabs("Historique"))
        Me.BoutonsReservationPassage.AccesBoutons(Droit.Reserv_Histo_Reserv)
        cmdRepeter.Enabled = True
        Me.BoutonsReservationPassage.ModeEdit = ModeEdit.Aucun
        SelectListeReservationPassage()
    End Sub

    ''' <summary>
    ''' Loads the host's reservations grouped into grid rows, filtered by state and period, then
    ''' reworks the grid through ModifGridReservationPassage.
    ''' </summary>
    Private Sub SelectListeReservationPassage()
        Dim Requete As String
        Cursor.Current = Curseur(Curseurs.ThreadEnCours_Win2K)

        ' GROUP_CONCAT gathers the grouped passage ids into a comma-separated Passage_Id_List,
        ' which UPDATE and DELETE later reuse in IN lists; Appli_Id and Passage_Usage come back as
        ' text.
        Requete = "SELECT GROUP_CONCAT(Passage_Id::text) AS Passage_Id_List, Appli_Id::VarChar As Appli_Id, Passage_Usage::VarChar As Passage_Usage, Hote_Id,"
        Requete &= " GROUP_CONCAT(DISTINCT TO_CHAR(Passage_Reserv_Le, 'DD/MM/YY HH24:MI')) AS Passage_Reserv_Le, Passage_Reserv_Pour,"
        ' The count is returned twice: NbReserv can be edited, while NbReserv_Avant_Modif keeps
        ' the original so UpdateReservationPassage can work out the difference.
        Requete &= " COUNT(Passage_Id) AS NbReserv_Avant_Modif, COUNT(Passage_Id) AS NbReserv, Passage_Reserv_Manuel, "
        Requete &= " CASE "
        ' Manual reservations and rows without a reservation terminal show the manual label, which
        ' is embedded as a SQL string literal.
        Requete &= "   WHEN Passage_Borne_Reserv IS NULL OR Passage_Reserv_Manuel THEN '" & rmLibelle.GetString("TS_HoteReserv.passage_reserv_manuel") & "'"
        Requete &= "   ELSE Passage_Borne_Reserv::VarChar"
        Requete &= " END As Passage_Borne_Reserv,"
        Requete &= " Passage_Borne_Self::VarChar As Passage_Borne_Self, CAST(Passage_Anomalie AS varchar) AS Passage_Anomalie, Passage_Ok"
        Requete &= " FROM RSV_Passage "
        Requete &= " WHERE Hote_Id = " & _Hote_Id


        ' Refused only also limits the reservation time (Passage_Reserv_Le) to the period; valid
        ' only adds Passage_Ok; with both or neither checked there is no state filter.
        If chkReservPassageRefuse.Checked And Not chkReservPassageValide.Checked Then
            Requete &= " AND NOT Passage_Ok "
            Requete &= " AND Passage_Reserv_Le >= " & ToDateBDD(dtReservHisto.DateDebut.ToShortDateString()) & " "
            Requete &= " AND Passage_Reserv_Le < " & ToDateBDD(dtReservHisto.DateFin.AddDays(1).ToShortDateString()) & " "
        ElseIf Not chkReservPassageRefuse.Checked And chkReservPassageValide.Checked Then
            Requete &= " AND Passage_Ok "
        End If

        ' Reserved-for must lie from DateDebut to DateFin inclusive; the upper bound is "before
        ' the next day" so times on the last day still match, and rows without a reserved-for date
        ' pass both conditions.
        Requete &= " AND (Passage_Reserv_Pour IS NULL OR Passage_Reserv_Pour >= " & ToDateBDD(dtReservHisto.DateDebut.ToShortDateString()) & ") "
        Requete &= " AND (Passage_Reserv_Pour IS NULL OR Passage_Reserv_Pour < " & ToDateBDD(dtReservHisto.DateFin.AddDays(1).ToShortDateString()) & ") "

        ' Every non-aggregated column is grouped, so only passages equal in application, usage,
        ' day, manual flag, terminals, anomaly and state merge. Example: three identical meal
        ' reservations for one day become one row with NbReserv 3.
        Requete &= " GROUP BY Hote_Id, Appli_Id, Passage_Usage, Passage_Reserv_Pour, Passage_Reserv_Manuel,"
        Requete &= "  Passage_Borne_Reserv, Passage_Borne_Self, Passage_Anomalie, Passage_Ok "
        Requete &= " ORDER BY Appli_Id, Passage_Reserv_Pour DESC, Passage_Reserv_Le DESC "

        ' BeginUpdate and EndUpdate bracket the fill and the column rework so the grid repaints
        ' once.
        grdReservationPassage.BeginUpdate()
        grdReservationPassage.RempliGrid(Requete, True, False, True, False)
        ModifGridReservationPassage()
        grdReservationPassage.EndUpdate()

        Cursor.Current = Curseur(Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Saves the row appended by AjouterClick, always the grid's last row, as NbReserv passages
    ''' inside one transaction, then widens the period if needed and reloads.
    ''' </summary>
    Private Sub InsertReservationPassage()
        Cursor.Current = Curseur(Curseurs.ThreadEnCours_Win2K)

        If Not BDD.Open Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        If Not BDD.BeginTransaction Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim Row As Infragistics.Win.UltraWinGrid.UltraGridRow
        Row = grdReservationPassage.Rows.Item(grdReservationPassage.Rows.Count - 1)

        ' One RSV_Passage row per unit of NbReserv: with 3, SavePassage runs three times with the
        ' same day, application, usage and terminal mask.
        For i As Integer = 1 To Row.Cells("NbReserv").Value
            Reserv.SavePassage(_Hote_Id, _
                                _Etab_Id, _
                                Row.Cells("Passage_Reserv_Pour").Value, _
                                Row.Cells("Appli_Id").Value, _
                                Row.Cells("Passage_Usage").Value, _
                                ReservationBornes(Row), _
                                True, _
                                False, _
                                GetNumSerie.ToString(), _
                                False)
        Next

        If Not BDD.CommitTransaction Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If Not BDD.Close Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Only one edge moves: a date before the start pulls the start back, a date after the end
        ' pushes the end out, so the new reservation falls inside the period shown.
        If Row.Cells("Passage_Reserv_Pour").Value < dtReservHisto.DateDebut Then
            dtReservHisto.DateDebut = Row.Cells("Passage_Reserv_Pour").Value
        ElseIf Row.Cells("Passage_Reserv_Pour").Value > dtReservHisto.DateFin Then
            dtReservHisto.DateFin = Row.Cells("Passage_Reserv_Pour").Value
        End If
        SelectListeReservationPassage()

        Cursor.Current = Curseur(Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Writes every changed grouped row: all its passages are updated together, then passages are
    ''' deleted or added until the count matches the edited NbReserv.
    ''' </summary>
    Private Sub UpdateReservationPassage()
        Cursor.Current = Curseur(Curseurs.ThreadEnCours_Win2K)

        If Not BDD.Open Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim Requete As String
        Dim Row As Infragistics.Win.UltraWinGrid.UltraGridRow
        For Each Row In grdReservationPassage.Rows
            If Row.DataChanged Then
                Requete = "UPDATE RSV_Passage "
                Requete &= "SET "

                'Colonne(s) de la table Réservation
                Requete &= vbTab & "Appli_Id = " & Row.Cells("Appli_Id").Value & ", "
                Requete &= vbTab & "Passage_Usage = " & Row.Cells("Passage_Usage").Value & ", "
                Requete &= vbTab & "Passage_Reserv_Manuel = " & Row.Cells("Passage_Reserv_Manuel").Value & ", "
                Requete &= vbTab & "Passage_Reserv_Pour = " & ToDateBDD(Row.Cells("Passage_Reserv_Pour").Value) & ", "
                Requete &= vbTab & "Passage_Borne_Self = " & ReservationBornes(Row) & " "
                ' The stored id list turns the single grid row back into its individual passages.
                Requete &= "WHERE Passage_Id IN (" & Row.Cells("Passage_Id_List").Text & ") "
                If Not BDD.ExecuteUpdate(Requete, False) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Cursor.Current = Curseur(Curseurs.Normal)
                    Exit Sub
                End If

                Dim Ecart As Integer
                ' Example: NbReserv edited from 4 to 2 gives -2, so the two passages with the
                ' latest reserved-on time are deleted; from 2 to 5 gives 3, so three passages are
                ' added.
                Ecart = Row.Cells("NbReserv").Value - Row.Cells("NbReserv_Avant_Modif").Value
                If Ecart < 0 Then
                    'Suppression des réservation
                    Requete = "DELETE "
                    Requete &= "FROM RSV_Passage "
                    Requete &= "WHERE Passage_Id IN ("
                    Requete &= vbTab & vbTab & "SELECT Passage_Id "
                    Requete &= vbTab & vbTab & "FROM RSV_Passage "
                    Requete &= vbTab & vbTab & "WHERE Passage_Id IN (" & Row.Cells("Passage_Id_List").Text & ") "
                    Requete &= vbTab & vbTab & vbTab & "ORDER BY Passage_Reserv_Le DESC "
                    ' 0 - Ecart turns the negative difference into the positive row count LIMIT
                    ' needs.
                    Requete &= vbTab & vbTab & vbTab & "LIMIT " & 0 - Ecart & ") "
                    If Not BDD.ExecuteDelete(Requete, False) Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Cursor.Current = Curseur(Curseurs.Normal)
                        Exit Sub
                    End If
                ElseIf Ecart > 0 Then
                    For i As Integer = 1 To Ecart
                        SavePassage(_Hote_Id, _
                                            _Etab_Id, _
                                            Row.Cells("Passage_Reserv_Pour").Value, _
                                            Row.Cells("Appli_Id").Value, _
                                            Row.Cells("Passage_Usage").Value, _
                                            ReservationBornes(Row), _
                                            True, _
                                            False, _
                                            GetNumSerie.ToString(), _
                                            False)
                    Next
                End If
            End If
        Next

        If Not BDD.Close Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        'Actualise les réservations
        SelectListeReservationPassage()

        Cursor.Current = Curseur(Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Deletes the selected rows' passages inside one transaction; the flag picks only the first id
    ''' of each row's list (one reservation) or the whole list.
    ''' </summary>
    Private Sub DeleteReservationPassage(ByVal bSupprimer1SeuleReservParLigne As Boolean)
        Cursor.Current = Curseur(Curseurs.ThreadEnCours_Win2K)

        If Not BDD.Open Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf Not BDD.BeginTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            Dim Requete As String
            Dim Row As Infragistics.Win.UltraWinGrid.UltraGridRow
            Dim ListeId As String
            For Each Row In grdReservationPassage.Selected.Rows
                If bSupprimer1SeuleReservParLigne Then
                    ' The list is split on commas and only its first id is kept, so exactly one
                    ' passage of the group is removed.
                    ListeId = DirectCast(Row.Cells("Passage_Id_List").Text, String).Split(","c)(0)
                    Requete = "  DELETE "
                    Requete &= " FROM RSV_Passage "
                    Requete &= " WHERE Passage_Id = " & ListeId & " "
                Else
                    Requete = "  DELETE "
                    Requete &= " FROM RSV_Passage "
                    Requete &= " WHERE Passage_Id IN (" & Row.Cells("Passage_Id_List").Text & ") "
                End If

                If Not BDD.ExecuteDelete(Requete, False) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Cursor.Current = Curseur(Curseurs.Normal)
                    Exit Sub
                End If
            Next

            If Not BDD.CommitTransaction(False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ElseIf Not BDD.Close Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                ' The active row is saved before the reload and restored after it, so the position
                ' in the grid is kept.
                grdReservationPassage.ActiveRowSave()
                SelectListeReservationPassage()
                grdReservationPassage.ActiveRowRestaure()
            End If
        End If

        Cursor.Current = Curseur(Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Runs after each fill to set captions, hidden columns, editors and widths, rebuild the
    ''' dynamic borne columns and prepare each row's display.
    ''' </summary>
    Private Sub ModifGridReservationPassage()
        Dim Band As UltraGridBand = grdReservationPassage.Bands.Item(0)
        Dim Col As UltraGridColumn
        Dim Row As Infragistics.Win.UltraWinGrid.UltraGridRow

        'Libellé des colonnes
        For Each Col In Band.Columns
            ' Each caption comes from the resource key "TS_HoteReserv." followed by the column
            ' key.
            Col.Header.Caption = rmLibelle.GetString("TS_HoteReserv." & Col.Key)
        Next

        'Masquage des colonnes
        Band.Columns.Item("Passage_Id_List").Hidden = True
        Band.Columns.Item("NbReserv_Avant_Modif").Hidden = True
        Band.Columns.Item("NbReserv").Hidden = True
        Band.Columns.Item("Passage_Reserv_Manuel").Hidden = True
        Band.Columns.Item("Passage_Borne_Self").Hidden = True
        Band.Columns.Item("Hote_Id").Hidden = True
        ' The anomaly column is hidden only when valid passages are shown alone (valid checked,
        ' refused unchecked); it shows in every view that can include refused passages.
        Band.Columns.Item("Passage_Anomalie").Hidden = Not (chkReservPassageRefuse.Checked OrElse Not chkReservPassageValide.Checked)
        Band.Columns.Item("Passage_Ok").Hidden = True

        'Colonnes en lecture seule
        Band.Columns.Item("Passage_Reserv_Le").CellActivation = Activation.NoEdit

        'Modification des colonnes
        Band.Columns.Item("NbReserv").MaskInput = "nnnn"
        Band.Columns.Item("NbReserv").PromptChar = "_"c
        Band.Columns.Item("NbReserv").Nullable = Infragistics.Win.UltraWinGrid.Nullable.Automatic

        Band.Columns.Item("Appli_Id").ValueList = Conversion.Convert.Clone(ListAppliReservation)
        Band.Columns.Item("Appli_Id").Style = ColumnStyle.DropDownList
        Band.Columns.Item("Appli_Id").ButtonDisplayStyle = ButtonDisplayStyle.OnCellActivate

        Band.Columns.Item("Passage_Reserv_Pour").Style = ColumnStyle.DropDownCalendar
        Band.Columns.Item("Passage_Reserv_Pour").ButtonDisplayStyle = ButtonDisplayStyle.OnCellActivate
        Band.Columns.Item("Passage_Reserv_Pour").MaskInput = "dd/mm/yy"
        Band.Columns.Item("Passage_Reserv_Pour").MaskDataMode = UltraWinMaskedEdit.MaskMode.IncludeLiterals
        Band.Columns.Item("Passage_Reserv_Pour").MaskDisplayMode = UltraWinMaskedEdit.MaskMode.IncludeLiterals

        Band.Columns.Item("Passage_Usage").Style = ColumnStyle.DropDownList
        Band.Columns.Item("Passage_Usage").ButtonDisplayStyle = ButtonDisplayStyle.OnCellActivate

        'Largeurs
        Band.Columns.Item("Appli_Id").Width = 60
        Band.Columns.Item("Passage_Reserv_Pour").Width = 70
        Band.Columns.Item("Passage_Reserv_Le").Width = 95
        Band.Columns.Item("Passage_Usage").Width = 80
        Band.Columns.Item("NbReserv").Width = 50
        Band.Columns.Item("Passage_Borne_Reserv").Width = 60
        Band.Columns.Item("Passage_Borne_Reserv").CellAppearance.TextHAlign = HAlign.Center


        'Supprime les colonnes non liées
        Band.Columns.ClearUnbound()
        Band.Columns.Item("NbReserv").CellAppearance.TextHAlign = HAlign.Right

        'Ajoute les colonnes dynamiquement pour la sélection des bornes
        Dim sBornes As String
        Dim sNom As String
        Dim NbBorneMax As Integer
        Dim NbBorne As Integer

        ' The number of B columns is the largest terminal count among the reservation
        ' applications; rows of an application with fewer terminals get blank cells past their own
        ' count.
        NbBorneMax = GetNbBorneMax(ListAppliReservation)
        If NbBorneMax > 0 Then
            For NbBorne = 1 To NbBorneMax
                sBornes = "Bornes" & NbBorne.ToString
                sNom = "B" & NbBorne.ToString

                Band.Columns.Add(sBornes, sNom)
                Band.Columns(Band.Columns.Count - 1).DataType = GetType(String)
                Band.Columns.Item(sBornes).Width = 30
            Next
        End If

        '----------------------------------------------------------------------------
        ' Controle du mode d'affichage de la réservation
        '----------------------------------------------------------------------------
        Dim Appli_Id As Integer
        Dim sNomBorne As String


        For Each Row In grdReservationPassage.Rows
            'Valeur des bornes
            If NbBorneMax > 0 Then
                For NbBorne = 1 To NbBorneMax
                    sNomBorne = "Bornes" & NbBorne.ToString
                    ' Each borne cell first takes position NbBorne of the stored terminal mask, a
                    ' null mask counting as 0; AfficheBornesReservation then sets the editor and
                    ' value for the row's own application.
                    Row.Cells.Item(sNomBorne).Value = IsBitTrue(CInt(Conversion.Convert.SiDbNull(Row.Cells("Passage_Borne_Self").Value, Conversion.Convert.RetourDbNull.ZeroLong)), NbBorne)
                Next
            End If


            Appli_Id = IIf(IsDBNull(Row.Cells.Item("Appli_Id").Value), 0, Row.Cells.Item("Appli_Id").Value)
            Row.Cells("Passage_Usage").ValueList = ListeUsage(Appli_Id)
            ' The quantity column becomes visible as soon as any row stands for more than one
            ' reservation.
            If Row.Cells.Item("NbReserv").Value > 1 Then
                Band.Columns.Item("NbReserv").Hidden = False
            End If

            AfficheBornesReservation(Appli_Id, Row)

            If Not Band.Columns.Item("Passage_Anomalie").Hidden Then
                FormatAnomalie(Row)
            End If

            ' Automatic reservations whose terminal value is not numeric get a tooltip with that
            ' terminal's label.
            If Not IsNumeric(Row.Cells("Passage_Borne_Reserv").Value) AndAlso Not Row.Cells("Passage_Reserv_Manuel").Value Then
                Row.Cells("Passage_Borne_Reserv").ToolTipText = ListLibBorne.GetLibBorne(Appli.Reserv, Row.Cells("Passage_Borne_Reserv").Value)
            End If
        Next

        ' UpdateData commits the values written into cells above before the grid is shown.
        grdReservationPassage.UpdateData()
        Band.Columns("Passage_Reserv_Pour").SortIndicator = SortIndicator.Ascending

    End Sub

    ''' <summary>
    ''' Fits one row's borne cells to its application: cells up to the application's terminal count
    ''' get a centred checkbox and a label tooltip, the rest become empty text cells.
    ''' </summary>
    Private Sub AfficheBornesReservation(ByVal Appli_Id As Integer, ByVal row As Infragistics.Win.UltraWinGrid.UltraGridRow)

        'Recupère le nombre de bornes maximum pour l'appli
        Dim NbBorne As Integer
        If Appli_Id <> 0 Then NbBorne = ListAppli.Item(Appli_Id).Appli_Nb_Bornes_Used

        Dim nb As Integer
        ' Unbound columns come after the bound ones, so the scan starts at BoundColumnsCount; nb
        ' counts the borne columns met, giving terminal numbers 1, 2, 3 in order.
        For c As Integer = grdReservationPassage.Bands(0).Columns.BoundColumnsCount To grdReservationPassage.Bands(0).Columns.Count - 1
            If grdReservationPassage.Bands(0).Columns(c).Key.StartsWith("Bornes") Then
                nb += 1

                Dim EditOwnerSetting As New UltraWinEditors.DefaultEditorOwnerSettings
                ' Past the application's count, or for every cell when Appli_Id is 0, the cell
                ' becomes empty text, which BeforeCellActivate then refuses to activate.
                If nb > NbBorne Then
                    EditOwnerSetting.DataType = GetType(System.String)

                    Dim editeurText As New EditorWithText(New UltraWinEditors.DefaultEditorOwner(EditOwnerSetting))
                    row.Cells.Item(c).Editor = editeurText
                    row.Cells.Item(c).Value = ""
                    row.Cells.Item(c).ToolTipText = ""
                Else
                    EditOwnerSetting.DataType = GetType(System.Boolean)

                    Dim CheckPass As New CheckEditor(New UltraWinEditors.DefaultEditorOwner(EditOwnerSetting))
                    CheckPass.CheckAlign = ContentAlignment.MiddleCenter
                    ' With a stored mask the box shows its position nb; without one, as on a new
                    ' row, every used terminal starts checked.
                    If Not IsDBNull(row.Cells("Passage_Borne_Self").Value) Then
                        row.Cells.Item(c).Value = IsBitTrue(CInt(row.Cells("Passage_Borne_Self").Value), nb)
                    Else
                        row.Cells.Item(c).Value = True
                    End If
                    row.Cells.Item(c).Editor = CheckPass
                    row.Cells.Item(c).ToolTipText = ListLibBorne.GetLibBorne(Appli_Id, nb)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Turns the checked borne cells into a terminal mask: terminal n adds 2^(n-1). Example:
    ''' terminals 1 and 3 checked give 1 + 4 = 5; with none checked the function returns 1.
    ''' </summary>
    Private Function ReservationBornes(ByVal Row As Infragistics.Win.UltraWinGrid.UltraGridRow) As Integer
        Dim Appli_Id As Integer
        Dim NbBorne As Integer
        Dim NbBorneMax As Integer
        Dim sBorne As Integer
        Dim sNomBorne As String

        Appli_Id = Row.Cells.Item("Appli_Id").Value

        'Bornes sélectionnées
        NbBorneMax = ListAppli.Item(Appli_Id).Appli_Nb_Bornes_Used
        If NbBorneMax > 0 Then
            For NbBorne = 1 To NbBorneMax
                sNomBorne = "Bornes" & NbBorne.ToString

                If Row.Cells.Item(sNomBorne).Value Then
                    sBorne += (2 ^ (NbBorne - 1))
                End If
            Next
        End If

        'Toutes les bornes si aucune sélectionnée
        Return IIf(sBorne = 0, 1, sBorne)
    End Function

    ''' <summary>
    ''' Checks the entry before saving: add mode checks only the appended last row, modify mode
    ''' checks every row; the first failure focuses the cell concerned and returns False.
    ''' </summary>
    Private Function IsSaisieValideReservationPassage() As Boolean
        Dim Rows() As Infragistics.Win.UltraWinGrid.UltraGridRow = Nothing
        Dim ConfirmationDejaDemandee As Boolean

        If grdReservationPassage.ModeEdit = ModeEdit.Aujouter Then
            ReDim Rows(0)
            Rows(0) = grdReservationPassage.Rows.Item(grdReservationPassage.Rows.Count - 1)

            ' The active row is moved to the first row before the checks run.
            grdReservationPassage.ActiveRow = grdReservationPassage.Rows.Item(0)
        Else
            ReDim Rows(grdReservationPassage.Rows.Count - 1)
            grdReservationPassage.Rows.CopyTo(Rows, 0)
        End If

        ConfirmationDejaDemandee = False
        For Each Row As Infragistics.Win.UltraWinGrid.UltraGridRow In Rows
            'Vérification de la saisie de la date de réservation et de l'appli
            If Row.Cells("Appli_Id").Text = String.Empty Then
                'Focus sur la cellule non remplie
                grdReservationPassage.CellFocus(Row.Index, "Appli_Id")
                Return False
            End If

            ' An empty usage is accepted only for the Coffee application.
            If Row.Cells("Passage_Usage").Text.Trim = String.Empty And Row.Cells("Appli_Id").Value <> Appli.Coffee Then
                'Focus sur la cellule non remplie
                grdReservationPassage.CellFocus(Row.Index, "Passage_Usage")
                Return False
            End If

            If IsDBNull(Row.Cells("Passage_Reserv_Pour").Value) OrElse Row.Cells("Passage_Reserv_Pour").Text.Trim.Length = 0 Then
                'Focus sur la cellule non remplie
                grdReservationPassage.CellFocus(Row.Cells("Passage_Reserv_Pour"), "Veuillez indiquer le jour pour lequel la réservation est faite")
                Return False
            End If

            'Vérifie que le jour de réservation ne soit pas un jour d'absence
            If Not IsPresent(_Hote_Id, _Etab_Id, Row.Cells("Passage_Reserv_Pour").Value) Then
                'Focus sur la cellule non remplie
                grdReservationPassage.CellFocus(Row.Cells("Passage_Reserv_Pour"), "Réservation impossible sur un jour d'absence")
                Return False
            End If

            'Demande confirmation pour la modification d'une réservation antérieure à la date système
            If Row.DataChanged AndAlso Not ConfirmationDejaDemandee Then
                ' A past day is confirmed once per validation: after a Yes, later changed rows in
                ' the past pass without another question, and any other answer stops the
                ' validation.
                If CType(Row.Cells("Passage_Reserv_Pour").Text, Date) < System.DateTime.Now.Date Then
                    If MessageBox.Show("Vous êtes sur le point de modifier des réservations pour un jour antérieur." + vbCrLf + vbCrLf + "Voulez-vous continuer ?", Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning) <> DialogResult.Yes Then
                        grdReservationPassage.CellFocus(Row.Cells("Passage_Reserv_Pour"), "")
                        Return False
                    Else
                        ConfirmationDejaDemandee = True
                    End If
                End If
            End If

            ' Duplicate check: the filters keep rows with the same application, usage and day;
            ' more than one such row means a duplicate, allowed only when option 3 or option 1 is
            ' checked. The filters are cleared on both paths.
            grdReservationPassage.Rows.ColumnFilters("Appli_Id").FilterConditions.Add(FilterComparisionOperator.Equals, Row.Cells("Appli_Id").Text)
            grdReservationPassage.Rows.ColumnFilters("Passage_Usage").FilterConditions.Add(FilterComparisionOperator.Equals, Row.Cells("Passage_Usage").Text)
            grdReservationPassage.Rows.ColumnFilters("Passage_Reserv_Pour").FilterConditions.Add(FilterComparisionOperator.Equals, Row.Cells("Passage_Reserv_Pour").Text)
            If grdReservationPassage.Rows.FilteredInRowCount > 1 And Not chkHoteProfilReservation3.Checked And Not chkHoteProfilReservation1.Checked Then
                grdReservationPassage.Rows.ColumnFilters.ClearAllFilters()
                Row.Activate()
                MessageBox.Show(rmMessage.GetString("TS_HoteReserv.MsgBoxExisteReservation"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If
            grdReservationPassage.Rows.ColumnFilters.ClearAllFilters()
        Next

        Return True
    End Function

    ''' <summary>
    ''' Weekly repeat of one row up to _DateFin. _JourReserv is a day mask tested at DayOfWeek + 1,
    ''' so Sunday is position 1 and Saturday position 7; every insert runs inside one transaction.
    ''' </summary>
    Private Sub RepeteReservationPassage(ByVal _Row As Infragistics.Win.UltraWinGrid.UltraGridRow, ByVal _JourReserv As Integer, ByVal _DateFin As Date, ByVal _NbReservations As Integer)
        Cursor.Current = Curseur(Curseurs.ThreadEnCours_Win2K)

        If Not BDD.Open Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        If Not BDD.BeginTransaction Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim _IsRepasReserv As Boolean
        Dim DateReserv As Date
        Dim Date_Courante As Date

        DateReserv = _Row.Cells("Passage_Reserv_Pour").Value()
        Date_Courante = DateReserv

        ' Looks at the seven days after the source day; each day whose position is set starts a
        ' series that steps seven days until _DateFin inclusive. Example: a Monday source and
        ' position 4 (Wednesday) start two days later and repeat weekly.
        For i As Integer = 1 To 7
            Date_Courante = Date_Courante.AddDays(1)
            _IsRepasReserv = IsBitTrue(_JourReserv, Date_Courante.DayOfWeek + 1)

            If _IsRepasReserv Then
                DateReserv = Date_Courante
                While (CType(DateReserv, Date) <= CType(_DateFin, Date))
                    For j As Integer = 1 To _NbReservations
                        ' For each requested copy on a day: nothing is saved when the host is
                        ' absent, a day already reserved is skipped unless the host allows
                        ' multiple reservations, and otherwise a passage is saved.
                        _IsRepasReserv = Reserv.IsRepasReserv(_Hote_Id, DateReserv, _Row.Cells("Appli_Id").Value, _Row.Cells("Passage_Usage").Value, ReservationBornes(_Row))
                        If IsPresent(_Hote_Id, DateReserv) Then
                            If _IsRepasReserv AndAlso Reserv.IsReservMultipleById(_Hote_Id) Then
                                'Réservation multiple
                            ElseIf _IsRepasReserv Then
                                'Réservation unique sur un jour déjà réservé manuellement ou par une machine hors ligne
                                Continue For
                            End If

                            'A ajouter
                            SavePassage(_Hote_Id, _
                                        _Etab_Id, _
                                        DateReserv, _
                                        _Row.Cells("Appli_Id").Value, _
                                        _Row.Cells("Passage_Usage").Value, _
                                        ReservationBornes(_Row), _
                                        True, _
                                        False, _
                                        GetNumSerie.ToString, _
                                        False)
                        End If
                    Next

                    DateReserv = DateReserv.AddDays(7)
                End While
            End If
        Next

        If Not BDD.CommitTransaction Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        If Not BDD.Close Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        Cursor.Current = Curseur(Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Same-day repeat: adds _NbReservations passages on the row's own day, only when the host
    ''' allows multiple reservations; otherwise a message names the day through [JOUR].
    ''' </summary>
    Private Sub RepeteReservationPassage(ByVal _Row As Infragistics.Win.UltraWinGrid.UltraGridRow, ByVal _NbReservations As Integer)
        Dim j As Integer
        Dim TextMsg As String

        If Reserv.IsReservMultipleById(_Hote_Id) Then
            Cursor.Current = Curseur(Curseurs.ThreadEnCours_Win2K)

            If Not BDD.Open Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ElseIf Not BDD.BeginTransaction Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                For j = 1 To _NbReservations
                    SavePassage(_Hote_Id, _
                                _Etab_Id, _
                                _Row.Cells("Passage_Reserv_Pour").Value, _
                                _Row.Cells("Appli_Id").Value, _
                                _Row.Cells("Passage_Usage").Value, _
                                ReservationBornes(_Row), _
                                True, _
                                False, _
                                GetNumSerie.ToString, _
                                False)
                Next

                If Not BDD.CommitTransaction Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                ElseIf Not BDD.Close Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
        Else
            TextMsg = rmMessage.GetString("TS_HoteReserv.MsgBoxActiverReservMultiple")
            TextMsg = TextMsg.Replace("[JOUR]", _Row.Cells("Passage_Reserv_Pour").Text)
            MessageBox.Show(TextMsg, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

        Cursor.Current = Curseur(Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Builds the report data from a copy of the grid's table, so converting values for printing
    ''' leaves the grid's data as it is.
    ''' </summary>
    Private Function EditionHistoReserv() As DataSet
        Dim TabLoad As New DataSet
        Dim Row As DataRow
        Dim Appli_Id As Integer
        Dim sChaine As String

        TabLoad.Tables.Add(CType(grdReservationPassage.DataSource, DataTable).Copy())
        TabLoad.Tables.Item(0).TableName = "passage"

        '-------------------------------------------------------------------------------------------------
        'Supprime les lignes des passages refusés
        'Fabrique une chaine de caractère avec les No de bornes séparés par une virgule
        '(ex : "1,2,5")
        '-------------------------------------------------------------------------------------------------
        For Each Row In TabLoad.Tables.Item(0).Rows
            ' Refused passages (Passage_Ok False) are deleted; rows with a null or True state are
            ' kept and converted to display text.
            If CType(IsDBNull(Row.Item("Passage_Ok")) OrElse Row.Item("Passage_Ok"), Boolean) Then
                ' Appli_Id here holds the application's terminal count, used as the bound of the
                ' position loop below.
                Appli_Id = ListAppli.Item(Row.Item("Appli_Id")).Appli_Nb_Bornes_Used
                sChaine = ""
                If Not CType(IsDBNull(Row.Item("Passage_Borne_Self")), Boolean) AndAlso Appli_Id > 0 Then
                    For i As Integer = 1 To Appli_Id
                        If IsBitTrue(Row.Item("Passage_Borne_Self"), i) Then
                            If sChaine <> "" Then sChaine += ","
                            sChaine += i.ToString
                        End If
                    Next
                End If
                ' The mask is replaced by a list of terminal numbers, e.g. "1,3" for mask 5; it is
                ' empty when the mask is null or the application has no terminals.
                Row.Item("Passage_Borne_Self") = sChaine

                'Libelle Appli
                Row.Item("Appli_Id") = ListeAppli("").FindByDataValue(Row.Item("Appli_Id")).DisplayText

                'Libelle Usage
                Row.Item("Passage_Usage") = ListeUsage(Appli.Reserv).FindByDataValue(Row.Item("Passage_Usage")).DisplayText

                'Libellé des bornes de réservation automatique
                If Not IsNumeric(Row.Item("Passage_Borne_Reserv")) AndAlso Not Row.Item("Passage_Reserv_Manuel") Then
                    Row.Item("Passage_Borne_Reserv") = ListLibBorne.GetLibBorne(Appli.Reserv, Row.Item("Passage_Borne_Reserv"), LibBorne.TypeAffichage.Canonical)
                End If
            Else
                Row.Delete()
            End If
        Next

        Return TabLoad
    End Function

    ''' <summary>
    ''' Colours a row by its state and turns its anomaly mask into readable text, one label per
    ''' line.
    ''' </summary>
    Private Sub FormatAnomalie(ByVal row As Infragistics.Win.UltraWinGrid.UltraGridRow)
        'Affiche en rouge si anomalie
        Dim Fore, back As Color

        Cursor.Current = Curseur(Curseurs.ThreadEnCours_Win2K)
        If IsDBNull(row.Cells("Passage_Ok").Value) OrElse row.Cells("Passage_Ok").Value Then
            ' Fore and back are never assigned, so they hold Color.Empty and the row falls back to
            ' the grid's default colours.
            row.Appearance.ForeColor = Fore
            row.Appearance.BackColor = back
        Else
            row.Appearance.ForeColor() = Color.White
            row.Appearance.BackColor() = Color.Red
        End If

        'Affiche en clair si 0 anomalie
        Dim obValueList As Infragistics.Win.ValueListItem
        Dim lAnomalie As Long
        Dim sAnomalie As String = ""
        ' Null, empty or "0" mean no anomaly and are shown as a blank cell.
        If IsDBNull(row.Cells("Passage_Anomalie").Value) OrElse row.Cells("Passage_Anomalie").Value = "" OrElse row.Cells("Passage_Anomalie").Value = "0" Then
            row.Cells("Passage_Anomalie").Value = ""
        Else
            lAnomalie = row.Cells("Passage_Anomalie").Value

            ' Each anomaly list item's DataValue is a position; every position set in the mask
            ' adds that item's label on a new line.
            For Each obValueList In ListeAnomalie().ValueListItems
                If IsBitTrue(lAnomalie, CInt(obValueList.DataValue)) Then
                    If sAnomalie <> "" Then sAnomalie += vbCrLf
                    sAnomalie += obValueList.DisplayText
                End If
            Next

            row.Cells("Passage_Anomalie").Value = sAnomalie
        End If
        Cursor.Current = Curseur(Curseurs.Normal)
    End Sub

#Region "Tab Configuration"
    ''' <summary>
    ''' Applies the user's rights to the configuration tab, its buttons and the propagate link, then
    ''' loads the host's profile.
    ''' </summary>
    Private Sub ChargeTabPageConfiguration()
        Autorisation.AccesTab(Droit.Reserv_Profil_Glob, tabReservation.Tabs("Configuration"))
        BoutonsReservationConfiguration.AccesBoutons(Droit.Reserv_Profil_Glob)
        lnkPropagerProfil.AccesBoutons(Droit.Reserv_Profil_Glob)
        SelectProfilReservation()
    End Sub

    ''' <summary>
    ''' Reads the host's profile row; when none exists, HoteProfil_Id and the checkboxes keep their
    ''' previous values.
    ''' </summary>
    Private Sub SelectProfilReservation()
        Dim Requete As String
        Dim DataSetTmp As DataSet
        Dim Row As DataRow

        Cursor.Current = Curseur(Curseurs.ThreadEnCours_Win2K)

        Requete = "SELECT HoteProfil_Id, HoteProfil_Reserve "
        Requete &= "FROM TSF_HoteProfil "
        Requete &= "WHERE Hote_Id = " & _Hote_Id & " "

        DataSetTmp = New DataSet()
        If Not BDD.ExecuteSelect(Requete, "Liste", DataSetTmp) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf DataSetTmp.Tables.Item(0).Rows.Count <> 0 Then
            Row = DataSetTmp.Tables.Item(0).Rows.Item(0)

            HoteProfil_Id = Row.Item("HoteProfil_Id")

            ' A null mask unchecks all six boxes; otherwise checkbox n shows position n, the
            ' counterpart of the weights 1 to 32 summed in HoteProfilReservation.
            If IsDBNull(Row.Item("HoteProfil_Reserve")) Then
                chkHoteProfilReservation1.Checked = False
            Else
                chkHoteProfilReservation1.Checked = IsBitTrue(CInt(Row.Item("HoteProfil_Reserve")), 1)
            End If

            If IsDBNull(Row.Item("HoteProfil_Reserve")) Then
                chkHoteProfilReservation2.Checked = False
            Else
                chkHoteProfilReservation2.Checked = IsBitTrue(CInt(Row.Item("HoteProfil_Reserve")), 2)
            End If

            If IsDBNull(Row.Item("HoteProfil_Reserve")) Then
                chkHoteProfilReservation3.Checked = False
            Else
                chkHoteProfilReservation3.Checked = IsBitTrue(CInt(Row.Item("HoteProfil_Reserve")), 3)
            End If

            If IsDBNull(Row.Item("HoteProfil_Reserve")) Then
                chkHoteProfilReservation4.Checked = False
            Else
                chkHoteProfilReservation4.Checked = IsBitTrue(CInt(Row.Item("HoteProfil_Reserve")), 4)
            End If

            If IsDBNull(Row.Item("HoteProfil_Reserve")) Then
                chkHoteProfilReservation5.Checked = False
            Else
                chkHoteProfilReservation5.Checked = IsBitTrue(CInt(Row.Item("HoteProfil_Reserve")), 5)
            End If

            If IsDBNull(Row.Item("HoteProfil_Reserve")) Then
                chkHoteProfilReservation6.Checked = False
            Else
                chkHoteProfilReservation6.Checked = IsBitTrue(CInt(Row.Item("HoteProfil_Reserve")), 6)
            End If
        End If

        Cursor.Current = Curseur(Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Writes the mask built from the checkboxes into the profile row loaded by
    ''' SelectProfilReservation; any database error is shown.
    ''' </summary>
    Private Sub UpdateProfilReservation()
        Dim Requete As String

        Cursor.Current = Curseur(Curseurs.ThreadEnCours_Win2K)

        If Not BDD.Open Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            Requete = "UPDATE TSF_HoteProfil "
            Requete &= "SET "
            Requete &= "HoteProfil_Reserve = " & HoteProfilReservation() & " "
            Requete &= "WHERE HoteProfil_Id = " & HoteProfil_Id
            If Not BDD.ExecuteUpdate(Requete, False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ElseIf Not BDD.Close Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If

        Cursor.Current = Curseur(Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Sums the weights of the checked options into the profile mask. Example: options 1 and 3
    ''' checked give 1 + 4 = 5, and no option checked gives 0.
    ''' </summary>
    Private Function HoteProfilReservation() As Integer
        Dim HoteProfil_Reserve As Integer

        If chkHoteProfilReservation1.Checked Then HoteProfil_Reserve += 1
        If chkHoteProfilReservation2.Checked Then HoteProfil_Reserve += 2
        If chkHoteProfilReservation3.Checked Then HoteProfil_Reserve += 4
        If chkHoteProfilReservation4.Checked Then HoteProfil_Reserve += 8
        If chkHoteProfilReservation5.Checked Then HoteProfil_Reserve += 16
        If chkHoteProfilReservation6.Checked Then HoteProfil_Reserve += 32

        Return HoteProfil_Reserve
    End Function

#End Region

    ''' <summary>
    ''' Loads the selected tab. Its Tag is set first so SelectedTabChanged will not load it again
    ''' until ResetTab clears it.
    ''' </summary>
    Public Sub ChargeReservation()
        tabReservation.SelectedTab.Tag = True

        Select Case tabReservation.SelectedTab.Key
            Case "Historique" : ChargeTabPageHistorique()
            Case "Configuration" : ChargeTabPageConfiguration()
        End Select

        ValideControlReservation(False)
    End Sub

    ''' <summary>
    ''' Marks every tab as not loaded, so each one reloads the next time it is selected or
    ''' ChargeReservation runs.
    ''' </summary>
    Public Sub ResetTab()
        For Each Tab As Infragistics.Win.UltraWinTabControl.UltraTab In tabReservation.Tabs
            Tab.Tag = False
        Next
    End Sub

    Public Sub AfficheProfil()
        AfficheProfil(False)
    End Sub

    ''' <summary>
    ''' Selecting the Configuration tab raises SelectedTabChanged, which loads it if it is not
    ''' loaded yet; with True it then enters modify mode through the button bar.
    ''' </summary>
    Public Sub AfficheProfil(ByVal EnterModifMode As Boolean)
        tabReservation.SelectedTab = tabReservation.Tabs("Configuration")
        If EnterModifMode Then BoutonsReservationConfiguration.PerformModifierClick()
    End Sub
End Class
