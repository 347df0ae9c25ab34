' Lists, edits, deletes, prints and purges host replacement tickets (TSF_CarteRemplace) for a
' chosen establishment, period and host filter. Changing a criterion only clears the grid;
' Appliquer then runs SelectListeCarteRemplace to query, bind and format it. Add and Modify lock
' the criteria through ModeControlCarteRemplace; Validate runs IsSaisieValideCarteRemplace, then
' InsertCarteRemplace or UpdateCarteRemplace, which reload the list. A stored card number appears
' either as a disposable number offset by CarteJetable.PLAGE_TJ_DEBUT or as a raw sponsor number,
' and the CellChange handler keeps those two columns exclusive. Printing hands Impression to
' StartTraitement, which writes the bound DataSet to XML for frmCrystal.
Imports VELRELIA.Global
Imports VELRELIA.ControlsLook
Imports VELRELIA.Affichage
Imports VELRELIA.Forms
Imports VELRELIA.Crystal
Imports System.IO
Imports VELRELIA.Conversion.Convert

Public Class frmCarteRemplace
    Inherits VELRELIA.Forms.FormTS

    'Ressources
    Private rmMessage As System.Resources.ResourceManager = New System.Resources.ResourceManager("VELRELIA.Ressources.Message_TSGlobal", GetType(VELRELIA.Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Column captions, read in ModifGridCarteRemplace under the key Name &amp; "." &amp; column
    ''' key; GetString gives Nothing for a missing key rather than an error.
    ''' </summary>
    Private rmLibelle As System.Resources.ResourceManager = New System.Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSGlobal", GetType(VELRELIA.Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Labels for host payment modes, inlined as string literals into the SQL CASE expressions so
    ''' each mode value comes back as its text in the Hote_Mode column.
    ''' </summary>
    Private rmMode As System.Resources.ResourceManager = New System.Resources.ResourceManager("VELRELIA.Ressources.Mode", GetType(VELRELIA.Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Messages for the purge report built in NettoyerCarteRemplace.
    ''' </summary>
    Private rmErreur As System.Resources.ResourceManager = New System.Resources.ResourceManager("VELRELIA.Ressources.Rapport", GetType(VELRELIA.Ressources.Ressources).Assembly)

    ''' <summary>
    ''' Labels for the ticket employment codes, used both in the list query and for rows added by
    ''' hand.
    ''' </summary>
    Private rmCarteRemplace As System.Resources.ResourceManager = New System.Resources.ResourceManager("VELRELIA.Ressources.CarteRemplace", GetType(VELRELIA.Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Labels for the anomaly codes shown in the CarteRemplace_Anomalie column.
    ''' </summary>
    Private rmAnomalie As System.Resources.ResourceManager = New System.Resources.ResourceManager("VELRELIA.Ressources.Anomalie", GetType(VELRELIA.Ressources.Ressources).Assembly)

    ''' <summary>
    ''' Written into the Parrain cell when a typed sponsor number matches no host;
    ''' IsSaisieValideCarteRemplace rejects a row by comparing that cell's text to this exact
    ''' constant, so both places must keep using it.
    ''' </summary>
    Private Const sParrainInconnu As String = "** Carte non attribuée **"

    'variables privée de la propriété publique
    Private _Appli As [Global].Appli = [Global].Appli.Resto

    'Déclenche les event de modif de cadre sur le grid
    Private bCellChangeEnCours As Boolean = False

#Region "Déclarations"

    ''' <summary>
    ''' Setting the application also reloads the host filter file through InitFilter, so the filter
    ''' follows the new value at once.
    ''' </summary>
    Public Property Appli() As Appli
        Get
            Return _Appli
        End Get
        Set(ByVal Value As Appli)
            _Appli = Value

            'initialise le filtre hotelier
            InitFilter()
        End Set
    End Property

#End Region

#Region " Evenements "

    ''' <summary>
    ''' The base form's Ferme event closes this window.
    ''' </summary>
    Private Sub frmCarteRemplace_Ferme() Handles Me.Ferme
        Me.Close()
    End Sub

#Region "Ev dans la feuille"

    ''' <summary>
    ''' Each criterion change clears the grid instead of reloading it; data is fetched again only
    ''' when the user presses Appliquer, which the grid's Cleared handler shows again.
    ''' </summary>
    Private Sub cboEtab_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboEtab.RowSelected
        InitGrid()
    End Sub

    Private Sub tsPeriode_ValueChanged() Handles tsPeriode.ValueChanged
        InitGrid()
    End Sub

    Private Sub filterHote_SelectChanged() Handles filterHote.SelectChanged
        InitGrid()
    End Sub

    Private Sub cmdAppliquer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAppliquer.Click
        ' Loads the list for the current criteria, then hides this button until the grid is
        ' cleared again and allows adding, which stays off while no list is shown.
        SelectListeCarteRemplace()

        'MAJ des boutons
        cmdAppliquer.Visible = False
        'Permet d'activer les boutons Ajouter/Modifier/Supprimer
        BoutonsCarteRemplace.AjoutEnabled = True
        ' Re-applies the edition rights to the button bar after adding has been allowed.
        BoutonsCarteRemplace.AccesBoutons(Droit.Edition)
    End Sub

#End Region

#Region "Ev dans le grid"

    ''' <summary>
    ''' Showing Appliquer and disabling add when the grid is emptied keeps a host from being added
    ''' while the displayed list does not match the criteria.
    ''' </summary>
    Private Sub grdCarteRemplace_Cleared() Handles grdCarteRemplace.Cleared
        cmdAppliquer.Visible = True
        BoutonsCarteRemplace.AjoutEnabled = False
    End Sub

    ''' <summary>
    ''' Keeps the two card columns exclusive and the sponsor's name current as the user edits a
    ''' cell. Row.Update commits the edited value first; then an edited disposable number wipes the
    ''' sponsor number and name, an edited sponsor number wipes the disposable number and looks up
    ''' the host carrying that card, and any other column rewrites Hote_Id with 0 and then its own
    ''' value. Failures, including a failed lookup, end in the Catch, which only releases the guard
    ''' flag.
    ''' </summary>
    Private Sub grdCarteRemplace_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdCarteRemplace.CellChange

        Dim ds As DataSet
        Dim sSQL As String
        Dim iHote As Integer


        ' Set while this handler writes into other cells of the row, so any CellChange those
        ' writes raise returns here instead of recursing.
        If bCellChangeEnCours Then Exit Sub

        'si c'est une ligne modifiable
        If Not grdCarteRemplace.ActiveRow Is Nothing Then
            Try
                'mise à jour des données modifiées
                e.Cell.Row.Update()

                'méthode "switch" pour savoir quel cadre à changer
                Select Case e.Cell.Column.Key.ToLower
                    ' Keys are lower-cased on both sides, so the match does not depend on the case
                    ' of the column key.
                    Case "CarteRemplace_Carte_CJ".ToLower
                        bCellChangeEnCours = True
                        ' Insert and Update store the sponsor number whenever it is not null and
                        ' then ignore the disposable one, so a typed disposable number only counts
                        ' once the sponsor cell has been emptied here.
                        e.Cell.Row.Cells("CarteRemplace_Carte_Parrain").Value = DBNull.Value
                        e.Cell.Row.Cells("Parrain").Value = ""
                        bCellChangeEnCours = False
                        Return

                    Case "CarteRemplace_Carte_Parrain".ToLower
                        bCellChangeEnCours = True
                        ' Same rule the other way: the sponsor number takes over, so the
                        ' disposable cell is nulled.
                        e.Cell.Row.Cells("CarteRemplace_Carte_CJ").Value = DBNull.Value
                        If Not IsDBNull(e.Cell.Value) Then

                            ds = New DataSet
                            sSQL = " SELECT Hote_EleNom, Hote_ElePre "
                            sSQL = sSQL & " FROM TSF_Hote "
                            ' Hote_Carte holds a host's own card number; the sponsor is the host
                            ' whose card equals the number typed.
                            sSQL = sSQL & " WHERE TSF_Hote.Hote_Carte = " & e.Cell.Value
                            If Not BDD.ExecuteSelect(sSQL, "Parrain", ds, False) Then
                                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                e.Cell.Row.Cells("Parrain").Value = ""
                                ' Leaves through the Catch, which clears bCellChangeEnCours; the
                                ' name cell has already been emptied.
                                Throw New Exception
                            End If

                            ' Only the first matching host is shown; with no match the name cell
                            ' gets the unknown-sponsor marker that validation later rejects.
                            If ds.Tables(0).Rows.Count > 0 Then
                                e.Cell.Row.Cells("Parrain").Value = ds.Tables(0).Rows(0).Item("Hote_Elenom") & " " & ds.Tables(0).Rows(0).Item("Hote_Elepre")
                            Else
                                e.Cell.Row.Cells("Parrain").Value = sParrainInconnu
                            End If

                        Else
                            ' Clearing the sponsor number also clears the name.
                            e.Cell.Row.Cells("Parrain").Value = ""
                        End If
                        bCellChangeEnCours = False
                        Return

                    Case Else
                        bCellChangeEnCours = True
                        ' The value is kept in iHote and written back after 0, so Hote_Id ends
                        ' unchanged; both writes happen with the guard flag set.
                        iHote = e.Cell.Row.Cells("Hote_Id").Value
                        e.Cell.Row.Cells("Hote_Id").Value = 0
                        e.Cell.Row.Cells("Hote_Id").Value = iHote
                        bCellChangeEnCours = False

                End Select

            Catch ex As Exception
                ' Any exception is swallowed; releasing the flag here keeps the guard from
                ' ignoring the next edit.
                bCellChangeEnCours = False
            End Try
        End If

    End Sub

#End Region

#Region "Ev dans les boutons entrée/sortie"


    ''' <summary>
    ''' Opens the host search restricted to the current filter; after a choice, reads the host's
    ''' details and appends a prefilled row at the end of the grid in add mode. Cancelling the
    ''' search sets Cancel on the button bar.
    ''' </summary>
    Private Sub BoutonsCarteRemplace_AjouterClick() Handles BoutonsCarteRemplace.AjouterClick
        ' on appelle le formulaire de recherche de l'hote
        Dim Fiche As New frmHoteRecherche

        ' The filter's WHERE fragment is passed as is, so the search offers the same hosts the
        ' list filter allows.
        Fiche.WhereValue = filterHote.WhereValue 'passe les restriction de la sélection

        Fiche.RechercherVisible = False
        Fiche.ListerVisible = True
        ' Only a host can be picked, and its id is then read from Fiche.Hote_Id.
        Fiche.SelectBand = HoteRechercheReponse.HOTE

        If Fiche.ShowDialog() = DialogResult.OK Then
            Dim iHote As Integer = Fiche.Hote_Id
            Dim ds As DataSet
            Dim sSQL As String

            'renseigne la où l'utilisateur viens de choisir
            ds = New DataSet

            ' Same columns and mode labels as the list query, so the new row matches the loaded
            ' ones; a mode outside the three listed gives a NULL label.
            sSQL = " SELECT Hote_EleNom, Hote_ElePre, Hote_EleCom, TSF_Hote.Etab_Id, "
            sSQL = sSQL & "   TSF_Division.Division_DivCod, TSF_Regime.Regime_Lib, "

            sSQL = sSQL & " CASE TSF_Hote.Hote_Mode "
            sSQL = sSQL & "	WHEN " & VELRELIA.Global.Mode.Argent & "        THEN '" & rmMode.GetString(VELRELIA.Global.Mode.Argent) & "' "
            sSQL = sSQL & "	WHEN " & VELRELIA.Global.Mode.Forfait & "       THEN '" & rmMode.GetString(VELRELIA.Global.Mode.Forfait) & "' "
            sSQL = sSQL & "	WHEN " & VELRELIA.Global.Mode.ForfaitModule & " THEN '" & rmMode.GetString(VELRELIA.Global.Mode.ForfaitModule) & "' "
            sSQL = sSQL & " END AS Hote_Mode "

            sSQL = sSQL & " FROM TSF_Hote "
            ' LEFT JOINs keep hosts without a division or regime, with nulls in those columns.
            sSQL = sSQL & "	  LEFT  JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
            sSQL = sSQL & "	  LEFT  JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
            sSQL = sSQL & " WHERE TSF_Hote.Hote_Id = " & iHote

            If Not BDD.ExecuteSelect(sSQL, "Hote", ds, False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' If the host is no longer found, no row is added.
            If ds.Tables("Hote").Rows.Count > 0 Then
                Dim dr As DataRow = ds.Tables("Hote").Rows(0)

                'mode édition
                grdCarteRemplace.ModeEdit = ControlsLook.ModeEdit.Ajout
                ModeControlCarteRemplace(True)

                'ajout d'une ligne
                grdCarteRemplace.Bands(0).AddNew()
                ' AddNew appends the row at the end, so this and every later line reach it through
                ' Rows.Count - 1, as GetMajoration, InsertCarteRemplace and InsertMajoration also
                ' do. A null CarteRemplace_Id marks it as not yet saved, and validation then skips
                ' excluding its own id in the database checks.
                grdCarteRemplace.Rows(grdCarteRemplace.Rows.Count - 1).Cells("CarteRemplace_Id").Value = DBNull.Value

                'recopie les infos de l'hote
                grdCarteRemplace.Rows(grdCarteRemplace.Rows.Count - 1).Cells("Hote_Id").Value = iHote
                grdCarteRemplace.Rows(grdCarteRemplace.Rows.Count - 1).Cells("Etab_Id").Value = dr.Item("Etab_Id")
                grdCarteRemplace.Rows(grdCarteRemplace.Rows.Count - 1).Cells("Hote_EleNom").Value = dr.Item("Hote_EleNom")
                grdCarteRemplace.Rows(grdCarteRemplace.Rows.Count - 1).Cells("Hote_ElePre").Value = dr.Item("Hote_ElePre")
                grdCarteRemplace.Rows(grdCarteRemplace.Rows.Count - 1).Cells("Hote_EleCom").Value = dr.Item("Hote_EleCom")
                grdCarteRemplace.Rows(grdCarteRemplace.Rows.Count - 1).Cells("Division_DivCod").Value = dr.Item("Division_DivCod")
                grdCarteRemplace.Rows(grdCarteRemplace.Rows.Count - 1).Cells("Regime_Lib").Value = dr.Item("Regime_Lib")

                grdCarteRemplace.Rows(grdCarteRemplace.Rows.Count - 1).Cells("CarteRemplace_Carte_CJ").Value = DBNull.Value
                grdCarteRemplace.Rows(grdCarteRemplace.Rows.Count - 1).Cells("CarteRemplace_Carte_Parrain").Value = DBNull.Value
                grdCarteRemplace.Rows(grdCarteRemplace.Rows.Count - 1).Cells("Parrain").Value = ""
                ' Start and end both set to today give a one-day validity that already passes the
                ' date checks.
                grdCarteRemplace.Rows(grdCarteRemplace.Rows.Count - 1).Cells("CarteRemplace_DateDebut").Value = Date.Today
                grdCarteRemplace.Rows(grdCarteRemplace.Rows.Count - 1).Cells("CarteRemplace_DateFin").Value = Date.Today
                grdCarteRemplace.Rows(grdCarteRemplace.Rows.Count - 1).Cells("CarteRemplace_UtiliseAppli").Value = DBNull.Value
                ' Shown only; InsertCarteRemplace writes its own Now into
                ' CarteRemplace_DateDistrib and does not read this cell.
                grdCarteRemplace.Rows(grdCarteRemplace.Rows.Count - 1).Cells("CarteRemplace_DateDistrib").Value = Now
                ' New tickets default to the staff employment code, with its label from
                ' rmCarteRemplace.
                grdCarteRemplace.Rows(grdCarteRemplace.Rows.Count - 1).Cells("CarteRemplace_Emploi").Value = CarteRemplace.CarteRemplace_Personnel
                grdCarteRemplace.Rows(grdCarteRemplace.Rows.Count - 1).Cells("CarteRemplace_Emploi_Lib").Value = rmCarteRemplace.GetString(CarteRemplace.CarteRemplace_Personnel)
                grdCarteRemplace.Rows(grdCarteRemplace.Rows.Count - 1).Cells("CarteRemplace_Anomalie").Value = DBNull.Value
                ' InsertCarteRemplace saves this text as the ticket's remark, so it then appears
                ' in the list.
                grdCarteRemplace.Rows(grdCarteRemplace.Rows.Count - 1).Cells("CarteRemplace_Remarque").Value = "Ajout manuel"
                grdCarteRemplace.Rows(grdCarteRemplace.Rows.Count - 1).Cells("Hote_Mode").Value = dr.Item("Hote_Mode")
                grdCarteRemplace.Rows(grdCarteRemplace.Rows.Count - 1).Cells("CarteRemplace_DateDistrib").Value = Now
                ' A new row counts as not printed, which sends it through the non-printed checks
                ' of IsSaisieValideCarteRemplace.
                grdCarteRemplace.Rows(grdCarteRemplace.Rows.Count - 1).Cells("CarteRemplace_Imprimee").Value = False

                ' Must come after Hote_Id is set, because GetMajoration reads the host from this
                ' last row; the integer it returns, 0 when surcharges are off or no rule applies,
                ' is converted by AmountToDecimal.
                grdCarteRemplace.Rows(grdCarteRemplace.Rows.Count - 1).Cells("Mnt_Majoration").Value = AmountToDecimal(GetMajoration())


                ' Puts the cursor on the disposable number, the first field to fill.
                grdCarteRemplace.CellFocus(grdCarteRemplace.Rows.Count - 1, "CarteRemplace_Carte_CJ")
            End If
        Else
            'Se positionne en Annuler
            BoutonsCarteRemplace.Cancel = True
        End If
    End Sub


    ''' <summary>
    ''' Enters edit mode for the whole grid; focus goes to the sponsor number when the active row
    ''' has one, otherwise to the disposable number. With no rows, Cancel is set on the button bar.
    ''' </summary>
    Private Sub BoutonsCarteRemplace_ModifierClick() Handles BoutonsCarteRemplace.ModifierClick

        If grdCarteRemplace.Rows.Count > 0 Then

            'mode édition
            grdCarteRemplace.ModeEdit = ControlsLook.ModeEdit.Modification
            ModeControlCarteRemplace(True)

            ' on focus sur le n° de carte ou validite
            If Not grdCarteRemplace.ActiveRow Is Nothing Then

                If Not IsDBNull(grdCarteRemplace.ActiveRow.Cells("CarteRemplace_Carte_Parrain").Value) Then
                    grdCarteRemplace.CellFocus(grdCarteRemplace.ActiveRow.Index, "CarteRemplace_Carte_Parrain")
                Else
                    grdCarteRemplace.CellFocus(grdCarteRemplace.ActiveRow.Index, "CarteRemplace_Carte_CJ")
                End If

            End If

        Else
            'Se positionne en Annuler
            BoutonsCarteRemplace.Cancel = True
        End If

    End Sub

    Private Sub BoutonsCarteRemplace_SupprimerClick() Handles BoutonsCarteRemplace.SupprimerClick

        Dim message As String

        If grdCarteRemplace.Selected.Rows.Count > 0 Then

            ' For one row the message names the host; for several, the [NBCARTEREMPLACE]
            ' placeholder takes the count of selected rows.
            If grdCarteRemplace.Selected.Rows.Count = 1 Then
                message = rmMessage.GetString(Me.Name & ".MsgBoxSuppr1CarteRemplace")
                message = message & grdCarteRemplace.Selected.Rows(0).Cells("Hote_Elenom").Text & " "
                message = message & grdCarteRemplace.Selected.Rows(0).Cells("Hote_Elepre").Text & " ?"
            Else
                message = rmMessage.GetString(Me.Name & ".MsgBoxSupprNCarteRemplace").Replace("[NBCARTEREMPLACE]", grdCarteRemplace.Selected.Rows.Count.ToString)
            End If

            If MessageBox.Show(message, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.Yes Then
                DeleteCarteRemplace()
            End If

        Else
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectCarteRemplace"), Application.ProductName, MessageBoxButtons.OK)
        End If

    End Sub

    ''' <summary>
    ''' Validates every grid row, then saves according to the button bar's mode: insert of the last
    ''' row in add mode, update of changed rows in modify mode; in any other mode nothing is saved
    ''' and bResultat stays True. A failed save exits and leaves the form in edit mode without
    ''' setting Cancel, while invalid input sets Cancel.
    ''' </summary>
    Private Sub BoutonsCarteRemplace_ValiderClick() Handles BoutonsCarteRemplace.ValiderClick
        Dim bResultat As Boolean = True

        If IsSaisieValideCarteRemplace() Then
            If BoutonsCarteRemplace.ModeEdit = ControlsLook.ModeEdit.Ajout Then
                bResultat = InsertCarteRemplace()
            ElseIf BoutonsCarteRemplace.ModeEdit = ControlsLook.ModeEdit.Modification Then
                bResultat = UpdateCarteRemplace()
            End If

            If bResultat Then
                grdCarteRemplace.ModeEdit = ControlsLook.ModeEdit.Lecture
                ' Unlocks the criteria; since InsertCarteRemplace and UpdateCarteRemplace have
                ' already reloaded the list, this call decides the final state of the print
                ' button.
                ModeControlCarteRemplace(False)
            Else
                Exit Sub
            End If
        Else
            BoutonsCarteRemplace.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Returns to read mode, then reloads from the database, which drops any unsaved edits,
    ''' including a row just added.
    ''' </summary>
    Private Sub BoutonsCarteRemplace_AnnulerClick() Handles BoutonsCarteRemplace.AnnulerClick
        'mode lecture
        grdCarteRemplace.ModeEdit = ControlsLook.ModeEdit.Lecture
        ModeControlCarteRemplace(False)

        ' Runs after ModeControlCarteRemplace(False), so here the print button ends up enabled
        ' only when rows were loaded.
        SelectListeCarteRemplace()
    End Sub

#End Region

#Region "Ev dans le bouton imprimer"


    Private Sub cmdImprimer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdImprimer.Click
        ' Impression is handed to StartTraitement as a ThreadStart together with the main window's
        ' progress bar.
        Dim th As New System.Threading.ThreadStart(AddressOf Impression)
        StartTraitement(th, Variables.fMain.ProgressBar)
    End Sub

#End Region

#Region "Animation"

    Private Sub cmdNettoyerCarteRemplace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNettoyerCarteRemplace.Click
        NettoyerCarteRemplace()
    End Sub


#End Region

#End Region

#Region "Grid"

    ''' <summary>
    ''' Empties the grid and turns off modify and delete until SelectListeCarteRemplace reloads
    ''' rows.
    ''' </summary>
    Private Sub InitGrid()
        grdCarteRemplace.Clear()

        BoutonsCarteRemplace.Modification = False
        BoutonsCarteRemplace.Suppression = False
    End Sub

    ''' <summary>
    ''' Builds one query for the tickets of hosts in the chosen establishments whose validity
    ''' overlaps the period, with derived columns for the surcharge amount, the two card columns,
    ''' the sponsor's name and translated labels. It then binds the result and enables modify,
    ''' delete and print only when rows came back.
    ''' </summary>
    Private Sub SelectListeCarteRemplace()
        Dim ds As New DataSet
        Dim sSQL As String

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)

        sSQL = " SELECT CarteRemplace_Id, carteRemplace.Hote_Id, "
        sSQL = sSQL & "   TSF_Hote.Etab_Id, Hote_EleNom, Hote_ElePre, Hote_EleCom, "
        sSQL = sSQL & "   TSF_Division.Division_DivCod, TSF_Regime.Regime_Lib, "
        ' Surcharge for this ticket: the first journal debit of the host for the restaurant usage,
        ' surcharge act and replacement-ticket kind on the same calendar day as the distribution.
        ' The debit is divided by 100 and formatted by PostgreSQL To_Char with '990D00', so a
        ' debit of 150 shows as 1.50 with the locale's decimal mark; no match gives NULL.
        sSQL = sSQL & " (SELECT To_Char(Float8(Journal_Mnt_Debit)/100, '990D00') FROM TSC_Journal "
        sSQL = sSQL & " WHERE Journal_Usage = " & Usage.Resto
        sSQL = sSQL & "   AND Journal_Acte = " & Acte.RestoMajoration
        sSQL = sSQL & "   AND Hote_Id = carteRemplace.hote_Id"
        sSQL = sSQL & "   AND Journal_Majoration = " & Majoration.CarteRemplace
        sSQL = sSQL & "   AND Journal_Date_Heure_Action::Date = carteRemplace.CarteRemplace_DateDistrib::Date "
        sSQL = sSQL & "   AND Journal_Mnt_Debit Is Not Null Limit 1) As Mnt_Majoration,"

        sSQL = sSQL & " 	CASE "
        ' Disposable column: a stored number at or above the offset is shown minus the offset
        ' (offset + 42 shows 42); a number at or below it is shown raw only for printed tickets;
        ' anything else matches no branch, and a CASE without ELSE yields NULL.
        sSQL = sSQL & " 		WHEN COALESCE(CarteRemplace_Carte, 0) >= " & CarteJetable.PLAGE_TJ_DEBUT & " THEN CarteRemplace_Carte - " & CarteJetable.PLAGE_TJ_DEBUT
        sSQL = sSQL & " 		WHEN COALESCE(CarteRemplace_Carte, 0) <= " & CarteJetable.PLAGE_TJ_DEBUT & " AND CarteRemplace_Imprimee THEN CarteRemplace_Carte"
        sSQL = sSQL & " 		WHEN False THEN Null"
        sSQL = sSQL & " 	END AS CarteRemplace_Carte_CJ,"

        ' Sponsor column: only a number below the offset on a non-printed ticket, otherwise NULL;
        ' with the CASE above, a stored number lands in at most one of the two columns.
        sSQL = sSQL & " 	CASE (COALESCE(CarteRemplace_Carte, 0) < " & CarteJetable.PLAGE_TJ_DEBUT & " AND not CarteRemplace_Imprimee)"
        sSQL = sSQL & " 	WHEN True  THEN CarteRemplace_Carte"
        sSQL = sSQL & " 	WHEN False THEN Null"
        sSQL = sSQL & " 	END AS CarteRemplace_Carte_Parrain,"


        ' Name of the host whose own card equals the stored number; it is evaluated for disposable
        ' numbers too.
        sSQL = sSQL & " 	(SELECT Par.Hote_Elenom || ' ' || Par.Hote_Elepre FROM TSF_Hote AS Par WHERE Par.Hote_Carte = CarteRemplace_Carte ) AS Parrain, "

        sSQL = sSQL & "   CarteRemplace_DateDebut, CarteRemplace_DateFin, "
        sSQL = sSQL & "   CarteRemplace_Emploi,"

        ' Employment and anomaly codes are translated into resource labels inside the query; codes
        ' outside the listed ones give NULL.
        sSQL = sSQL & "   CASE CarteRemplace_Emploi "
        sSQL = sSQL & "	    WHEN " & CarteRemplace.CarteRemplace_Personnel & "  THEN '" & rmCarteRemplace.GetString(CarteRemplace.CarteRemplace_Personnel) & "' "
        sSQL = sSQL & "	    WHEN " & CarteRemplace.CarteRemplace_Invite & " THEN '" & rmCarteRemplace.GetString(CarteRemplace.CarteRemplace_Invite) & "' "
        sSQL = sSQL & "   END AS CarteRemplace_Emploi_Lib, "

        sSQL = sSQL & " 	CarteRemplace_DateDistrib, "

        sSQL = sSQL & " CASE CarteRemplace_Anomalie "
        sSQL = sSQL & "	WHEN " & Anomalie.CarteTSBloque & "         THEN '" & rmAnomalie.GetString(Anomalie.CarteTSBloque) & "' "
        sSQL = sSQL & "	WHEN " & Anomalie.CarteTSPerdu & " THEN '" & rmAnomalie.GetString(Anomalie.CarteTSPerdu) & "' "
        sSQL = sSQL & " END AS CarteRemplace_Anomalie, "

        sSQL = sSQL & " 	CarteRemplace_Remarque, "
        sSQL = sSQL & " 	CarteRemplace_UtiliseAppli, CarteRemplace_Imprimee, "

        sSQL = sSQL & " CASE TSF_Hote.Hote_Mode "
        sSQL = sSQL & "	WHEN " & VELRELIA.Global.Mode.Argent & "        THEN '" & rmMode.GetString(VELRELIA.Global.Mode.Argent) & "' "
        sSQL = sSQL & "	WHEN " & VELRELIA.Global.Mode.Forfait & "       THEN '" & rmMode.GetString(VELRELIA.Global.Mode.Forfait) & "' "
        sSQL = sSQL & "	WHEN " & VELRELIA.Global.Mode.ForfaitModule & " THEN '" & rmMode.GetString(VELRELIA.Global.Mode.ForfaitModule) & "' "
        sSQL = sSQL & " END AS Hote_Mode "

        sSQL = sSQL & " FROM TSF_Hote "
        ' The INNER JOIN yields one row per ticket, so hosts without any ticket do not appear.
        sSQL = sSQL & "	  INNER JOIN TSF_CarteRemplace As carteRemplace ON TSF_Hote.Hote_Id = carteRemplace.Hote_Id "
        sSQL = sSQL & "	  LEFT  JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        sSQL = sSQL & "	  LEFT  JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
        sSQL = sSQL & " WHERE TSF_Hote.Hote_Supprime = False "
        ' Trainees are left out unless the UseStagiaire parameter is on.
        If Not CBool(ListParametre("UseStagiaire").Parametre_Valeur) Then
            sSQL = sSQL & " AND TSF_Hote.Hote_Elecom <> " & CommunauteHote.Stagiaire & " "
        End If
        ' Hosts in outgoing divisions are hidden unless the bVisuDivisionSortante setting allows
        ' them; hosts without a division are kept.
        If Not ConfigTS.Value("bVisuDivisionSortante", False) Then
            sSQL = sSQL & " AND (TSF_Division.Division_Sortante = False "
            sSQL = sSQL & "	OR TSF_Hote.Division_Id IS Null) "
        End If

        ' Establishment 0 means all establishments, expanded by GetListEtab into an IN list.
        If cboEtab.Value <> 0 Then
            sSQL = sSQL & "	  AND TSF_Hote.Etab_Id = " & cboEtab.Value & " "
        Else
            sSQL = sSQL & "	  AND TSF_Hote.Etab_Id IN (" & GetListEtab() & ") "
        End If

        ' Overlap test: the ticket starts before the day after the period end and ends on or after
        ' the period start. For a period from 01/03 to 31/03, a ticket valid from 25/02 to 02/03
        ' matches, because 25/02 < 01/04 and 02/03 >= 01/03.
        sSQL = sSQL & "   AND CarteRemplace_DateDebut < " & ToDateBDD(tsPeriode.DateFin.AddDays(1).ToString) & " "
        sSQL = sSQL & "   AND CarteRemplace_DateFin >= " & ToDateBDD(tsPeriode.DateDebut.ToString) & " "

        ' Without an active host filter the default exclusions apply (deleted, hidden and blocked
        ' hosts); with it, the filter's fragment is appended directly after the date conditions,
        ' so any non-empty fragment has to begin with a conjunction.
        If Not filterHote.Checked Then

            sSQL = sSQL & " AND TSF_Hote.Hote_Supprime = False "
            sSQL = sSQL & " AND TSF_Hote.Hote_Cache = False "
            sSQL = sSQL & " AND TSF_Hote.Hote_Fiche_Bloque = False "
            If Not CBool(ListParametre("UseStagiaire").Parametre_Valeur) Then
                sSQL = sSQL & " AND TSF_Hote.Hote_Elecom <> " & CommunauteHote.Stagiaire & " "
            End If

            If Not ConfigTS.Value("bVisuDivisionSortante", False) Then
                sSQL = sSQL & " AND ((TSF_Hote.Division_Id IS NOT Null "
                sSQL = sSQL & "	AND TSF_Division.Division_Sortante = False) "
                sSQL = sSQL & "	OR TSF_Hote.Division_Id IS Null) "
            End If

        Else
            sSQL = sSQL & filterHote.WhereValue
        End If

        ' Sorting by name, first name and host id keeps each host's tickets together, ordered by
        ' start date, then card number.
        sSQL = sSQL & " ORDER BY Hote_EleNom, Hote_ElePre, Hote_Id, CarteRemplace_DateDebut, CarteRemplace_Carte "

        If Not BDD.ExecuteSelect(sSQL, "EditionCarteRemplace", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' BeginUpdate and EndUpdate bracket the binding and the formatting, so the grid redraws
        ' once.
        grdCarteRemplace.BeginUpdate()
        grdCarteRemplace.DataSource = ds
        grdCarteRemplace.DataBind()

        'mise en forme
        ModifGridCarteRemplace()
        grdCarteRemplace.EndUpdate()

        ' Modify, delete and print are offered only when rows were returned.
        BoutonsCarteRemplace.Modification = grdCarteRemplace.Rows.Count > 0
        BoutonsCarteRemplace.Suppression = grdCarteRemplace.Rows.Count > 0
        cmdImprimer.Enabled = grdCarteRemplace.Rows.Count > 0

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Defaut)
    End Sub

    ''' <summary>
    ''' Formats the bound band: captions from rmLibelle, hidden technical columns, read-only
    ''' columns, date masks, drop-down value lists for the employment and application codes, integer
    ''' masks for card numbers, and widths. The column keys used here come from the query of
    ''' SelectListeCarteRemplace.
    ''' </summary>
    Private Sub ModifGridCarteRemplace()
        Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand = grdCarteRemplace.Bands(0)
        Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn

        'on recupere le nom de la grille et on le cherche dans les ressources
        'pour recuperer le libelle
        For Each col In band.Columns
            col.Header.Caption = rmLibelle.GetString(Me.Name & "." & col.Key)
        Next

        'choisis le nombre de lignes de l'entete
        band.ColHeaderLines = 2

        'masque les colonnes
        band.Columns("CarteRemplace_Id").Hidden = True
        band.Columns("Hote_Id").Hidden = True
        band.Columns("Etab_Id").Hidden = True
        band.Columns("Hote_Mode").Hidden = True
        band.Columns("Hote_Elecom").Hidden = True
        band.Columns("CarteRemplace_Emploi_Lib").Hidden = True
        band.Columns("CarteRemplace_Imprimee").Hidden = True
        ' The surcharge column is visible only when the UseMajoration parameter is on.
        band.Columns("Mnt_Majoration").Hidden = Not CBool(ListParametre("UseMajoration").Parametre_Valeur)

        '**** Pour gérer les anciens libellés, l'on utilise la colonne de code ****
        band.Columns("CarteRemplace_Emploi").Hidden = True

        ' Host data, the sponsor name, the distribution date, the anomaly, the application used
        ' and the surcharge are display-only.
        band.Columns("Hote_EleNom").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        band.Columns("Hote_ElePre").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        band.Columns("Division_Divcod").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        band.Columns("Regime_Lib").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        band.Columns("Hote_Mode").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        band.Columns("Parrain").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        band.Columns("CarteRemplace_DateDistrib").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        band.Columns("CarteRemplace_Anomalie").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        band.Columns("CarteRemplace_UtiliseAppli").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        band.Columns("Mnt_Majoration").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit

        ' The light green tint goes on the card numbers, the validity dates and the remark, which
        ' are left editable.
        band.Columns("CarteRemplace_Carte_CJ").CellAppearance.BackColor = Color.LightGreen
        band.Columns("CarteRemplace_Carte_Parrain").CellAppearance.BackColor = Color.LightGreen
        band.Columns("CarteRemplace_DateDebut").CellAppearance.BackColor = Color.LightGreen
        band.Columns("CarteRemplace_DateFin").CellAppearance.BackColor = Color.LightGreen
        band.Columns("CarteRemplace_Remarque").CellAppearance.BackColor = Color.LightGreen

        'formatage des colonnes date
        band.Columns("CarteRemplace_DateDistrib").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownCalendar
        band.Columns("CarteRemplace_DateDistrib").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
        ' Full date-and-time mask for the distribution stamp; the validity dates below use
        ' date-only masks.
        band.Columns("CarteRemplace_DateDistrib").MaskInput = "dd/mm/yy hh:mm:ss"
        band.Columns("CarteRemplace_DateDistrib").MaskDataMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        band.Columns("CarteRemplace_DateDistrib").MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals

        band.Columns("CarteRemplace_DateDebut").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownCalendar
        band.Columns("CarteRemplace_DateDebut").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
        band.Columns("CarteRemplace_DateDebut").MaskInput = "dd/mm/yy"
        band.Columns("CarteRemplace_DateDebut").MaskDataMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        band.Columns("CarteRemplace_DateDebut").MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals

        band.Columns("CarteRemplace_DateFin").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownCalendar
        band.Columns("CarteRemplace_DateFin").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
        band.Columns("CarteRemplace_DateFin").MaskInput = "dd/mm/yy"
        band.Columns("CarteRemplace_DateFin").MaskDataMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        band.Columns("CarteRemplace_DateFin").MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals

        ' Value lists turn the employment and application codes into drop-down choices.
        band.Columns("CarteRemplace_Emploi").ValueList = ListeCarteRemplace()
        band.Columns("CarteRemplace_Emploi").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
        band.Columns("CarteRemplace_Emploi").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate

        band.Columns("CarteRemplace_UtiliseAppli").ValueList = ListeAppli("")
        band.Columns("CarteRemplace_UtiliseAppli").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
        band.Columns("CarteRemplace_UtiliseAppli").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate

        ' The disposable number is limited to 0–99999 with a five-digit mask; the offset is only
        ' added when saving, so the stored value is the offset plus the typed number.
        band.Columns("CarteRemplace_Carte_CJ").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Integer
        band.Columns("CarteRemplace_Carte_CJ").MaxValue = 99999
        band.Columns("CarteRemplace_Carte_CJ").MinValue = 0
        band.Columns("CarteRemplace_Carte_CJ").MaskInput = "nnnnn"
        band.Columns("CarteRemplace_Carte_CJ").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

        ' Sponsor numbers get the same range and mask but are stored as typed.
        band.Columns("CarteRemplace_Carte_Parrain").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Integer
        band.Columns("CarteRemplace_Carte_Parrain").MaxValue = 99999
        band.Columns("CarteRemplace_Carte_Parrain").MinValue = 0
        band.Columns("CarteRemplace_Carte_Parrain").MaskInput = "nnnnn"
        band.Columns("CarteRemplace_Carte_Parrain").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

        band.Columns("Mnt_Majoration").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

        'Largeur des colonnes
        band.Columns("Hote_EleNom").Width = 95
        band.Columns("Hote_ElePre").Width = 80
        band.Columns("Division_DivCod").Width = 60
        band.Columns("Regime_Lib").Width = 60
        band.Columns("CarteRemplace_Carte_CJ").Width = 55
        band.Columns("CarteRemplace_Carte_Parrain").Width = 55
        band.Columns("Parrain").Width = 140
        band.Columns("CarteRemplace_DateDebut").Width = 75
        band.Columns("CarteRemplace_DateFin").Width = 75
        band.Columns("CarteRemplace_Emploi").Width = 90
        band.Columns("CarteRemplace_UtiliseAppli").Width = 100
        band.Columns("CarteRemplace_DateDistrib").Width = 87
        band.Columns("CarteRemplace_Anomalie").Width = 70
        band.Columns("CarteRemplace_Remarque").Width = 150
        band.Columns("Mnt_Majoration").Width = 60

        ' Extended selection lets several rows be selected, and the delete handler acts on all of
        ' them.
        band.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Extended

        ' Commits pending cell edits to the bound DataSet.
        grdCarteRemplace.UpdateData()
    End Sub

    ''' <summary>
    ''' Checks every grid row, not only edited ones, and stops at the first fault by focusing the
    ''' offending cell with a message. Each row needs both dates and an employment. A ticket not yet
    ''' used must not overlap another unused ticket of the same host in the grid or repeat a later
    ''' row's disposable number, and its host must have no other open, non-printed ticket in the
    ''' database. Non-printed rows then have their disposable and sponsor numbers checked against
    ''' cards already in use.
    ''' </summary>
    Private Function IsSaisieValideCarteRemplace() As Boolean
        Dim iCmp, jCmp As Integer
        Dim dtDebut, dtFin, dtAutreDebut, dtAutreFin As Date
        Dim ds As DataSet
        Dim sSQL As String

        For iCmp = 0 To grdCarteRemplace.Rows.Count - 1
            With grdCarteRemplace.Rows(iCmp)
                'Si pas de dateDebut
                If .Cells("CarteRemplace_DateDebut").Text = "" Then
                    grdCarteRemplace.CellFocus(.Cells("CarteRemplace_DateDebut"), "Une date de début doit être indiquée")
                    Return False
                End If

                'Si pas de dateFin
                If .Cells("CarteRemplace_DateFin").Text = "" Then
                    grdCarteRemplace.CellFocus(.Cells("CarteRemplace_DateFin"), "Une date de fin doit être indiquée")
                    Return False
                End If

                'Si dateFin < dateDebut
                If .Cells("CarteRemplace_DateDebut").Value > .Cells("CarteRemplace_DateFin").Text Then
                    grdCarteRemplace.CellFocus(.Cells("CarteRemplace_DateFin"), "La date de fin ne peut être inférieure à la date de début")
                    Return False
                End If

                'Si pas d'emploi
                If .Cells("CarteRemplace_Emploi").Text = "" Then
                    grdCarteRemplace.CellFocus(.Cells("CarteRemplace_Emploi"), "Un emploi pour cette carte doit être indiqué")
                    Return False
                End If

                'Si carte non utilisée, vérifie que la période de validité
                'ne recoupe pas une autre non utilisée du même hôte
                If IsDBNull(grdCarteRemplace.Rows(iCmp).Cells("CarteRemplace_UtiliseAppli").Value) Then
                    dtDebut = grdCarteRemplace.Rows(iCmp).Cells("CarteRemplace_DateDebut").Value
                    dtFin = grdCarteRemplace.Rows(iCmp).Cells("CarteRemplace_DateFin").Value

                    ' Each pair is compared once: row iCmp against the rows after it.
                    For jCmp = iCmp + 1 To grdCarteRemplace.Rows.Count - 1
                        dtAutreDebut = CDate(grdCarteRemplace.Rows(jCmp).Cells("CarteRemplace_DateDebut").Value)
                        dtAutreFin = CDate(grdCarteRemplace.Rows(jCmp).Cells("CarteRemplace_DateFin").Value)

                        'si meme hote et pas utilisee
                        If .Cells("Hote_Id").Value = grdCarteRemplace.Rows(jCmp).Cells("Hote_Id").Value Then
                            ' Bounds are inclusive: 01/03–10/03 and 10/03–20/03 overlap because
                            ' the other start, 10/03, lies within 01/03–10/03, while 01/03–10/03
                            ' and 11/03–20/03 do not.
                            If IsDBNull(grdCarteRemplace.Rows(jCmp).Cells("CarteRemplace_UtiliseAppli").Value) Then
                                'Si recoupement interdit
                                If (dtAutreDebut >= dtDebut AndAlso dtAutreDebut <= dtFin) OrElse _
                                    (dtAutreFin >= dtDebut AndAlso dtAutreFin <= dtFin) OrElse _
                                    (dtDebut >= dtAutreDebut AndAlso dtDebut <= dtAutreFin) Then


                                    grdCarteRemplace.CellFocus(grdCarteRemplace.Rows(jCmp).Cells("CarteRemplace_DateDebut"), "La période de validité de cette carte non utilisée ne doit pas être ""à cheval"" avec une autre non utilisée aussi du même hôte")
                                    Return False
                                End If
                            End If
                        End If

                        'Si la carte Jetable est saisie
                        'et qu'elle recoupe une autre Carte Jetable
                        If grdCarteRemplace.Rows(iCmp).Cells("CarteRemplace_Carte_CJ").Text.Trim.Length > 0 _
                            AndAlso grdCarteRemplace.Rows(iCmp).Cells("CarteRemplace_Imprimee").Value = grdCarteRemplace.Rows(jCmp).Cells("CarteRemplace_Imprimee").Value _
                            AndAlso grdCarteRemplace.Rows(jCmp).Cells("CarteRemplace_Carte_CJ").Text.Trim = grdCarteRemplace.Rows(iCmp).Cells("CarteRemplace_Carte_CJ").Text.Trim Then

                            ' Reached when a later row of any host carries the same trimmed
                            ' disposable number and the same printed flag as this one.
                            grdCarteRemplace.CellFocus(grdCarteRemplace.Rows(jCmp) _
                                .Cells("CarteRemplace_Carte_CJ"), "Ce numéro de carte ""jetable"" est déjà utilisé en tant que ticket de remplacement")
                            Return False
                        End If
                    Next

                    'Si pas 2 carteRemplace ouvert pour un hote
                    sSQL = " SELECT CarteRemplace_Carte AS ID "
                    ' Looks in the database, not the grid, for another unused, non-printed ticket
                    ' of the same host; a saved row excludes its own id, while a new row with a
                    ' null id is blocked by any such ticket.
                    sSQL = sSQL & " FROM TSF_CarteRemplace "
                    sSQL = sSQL & " WHERE Hote_Id = " & grdCarteRemplace.Rows(iCmp).Cells("Hote_Id").Value
                    sSQL = sSQL & "   AND CarteRemplace_UtiliseAppli IS NULL "
                    sSQL = sSQL & "   AND Not CarteRemplace_Imprimee"
                    If Not IsDBNull(grdCarteRemplace.Rows(iCmp).Cells("CarteRemplace_Id").Value) Then
                        sSQL = sSQL & " AND CarteRemplace_Id <> " & grdCarteRemplace.Rows(iCmp).Cells("CarteRemplace_Id").Value
                    End If

                    ds = New DataSet
                    If Not BDD.ExecuteSelect(sSQL, "CarteExistante", ds, False) Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If

                    If ds.Tables(0).Rows.Count > 0 Then
                        grdCarteRemplace.CellFocus(grdCarteRemplace.Rows(iCmp).Cells("Hote_EleNom"), "Cet hôte a déjà un autre ticket de remplacement non utilisé")
                        Return False
                    End If

                End If

                'si la carte jetable est modifiée, vérif qu'elle n'est pas déjà utilisée
                If Not .Cells("CarteRemplace_Imprimee").Value AndAlso Not IsDBNull(.Cells("CarteRemplace_Carte_CJ").Value) AndAlso .Cells("CarteRemplace_Carte_CJ").Value > 0 Then

                    ' condition si la modif est sur une carte remplace imprimee
                    Dim sSQLCarteJetable As String = String.Empty
                    If .Cells("CarteRemplace_Imprimee").Value Then

                        sSQLCarteJetable = " SELECT CarteRemplace_Carte AS ID, 'ticket imprimé de remplacement ''jetable''' AS TypeCarte "
                        sSQLCarteJetable = sSQLCarteJetable & " FROM TSF_CarteRemplace "
                        sSQLCarteJetable = sSQLCarteJetable & " WHERE CarteRemplace_Carte = " & .Cells("CarteRemplace_Carte_CJ").Value + CarteJetable.PLAGE_TJ_DEBUT
                        sSQLCarteJetable = sSQLCarteJetable & " AND Not CarteRemplace_Imprimee"

                    Else

                        ' A non-printed disposable number must be free both as a classic
                        ' disposable card (Jet_CJ, compared raw) and as another non-printed
                        ' replacement ticket, compared after adding the offset.
                        sSQLCarteJetable = "  SELECT Jet_Id AS ID, 'carte jetable classique' AS TypeCarte "
                        sSQLCarteJetable = sSQLCarteJetable & " FROM TSF_Jet "
                        sSQLCarteJetable = sSQLCarteJetable & " WHERE Jet_CJ = " & .Cells("CarteRemplace_Carte_CJ").Value
                        sSQLCarteJetable = sSQLCarteJetable & " UNION "
                        sSQLCarteJetable = sSQLCarteJetable & " SELECT CarteRemplace_Carte AS ID, 'ticket de remplacement ''jetable''' AS TypeCarte "
                        sSQLCarteJetable = sSQLCarteJetable & " FROM TSF_CarteRemplace "
                        sSQLCarteJetable = sSQLCarteJetable & " WHERE CarteRemplace_Carte = " & .Cells("CarteRemplace_Carte_CJ").Value + CarteJetable.PLAGE_TJ_DEBUT
                        sSQLCarteJetable = sSQLCarteJetable & " AND Not CarteRemplace_Imprimee"

                    End If


                    ' In the UNION this condition attaches only to the last SELECT, so it excludes
                    ' the row's own ticket without touching the Jet_CJ lookup.
                    If Not IsDBNull(.Cells("CarteRemplace_Id").Value) Then
                        sSQLCarteJetable = sSQLCarteJetable & " AND CarteRemplace_Id <> " & .Cells("CarteRemplace_Id").Value
                    End If

                    ds = New DataSet
                    If Not BDD.ExecuteSelect(sSQLCarteJetable, "CarteExistante", ds, False) Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If

                    If ds.Tables(0).Rows.Count > 0 Then
                        ' The TypeCarte literal of the first match says which kind of card already
                        ' holds the number.
                        grdCarteRemplace.CellFocus(grdCarteRemplace.Rows(iCmp).Cells("CarteRemplace_Carte_CJ"), "Ce numéro de ticket de remplacement ""jetable"" est déjà utilisé en tant que " & ds.Tables(0).Rows(0).Item("TypeCarte"))
                        Return False
                    End If

                End If

                'si la carte parrainage est saisie, vérification qu'elle n'est pas utilisée
                Dim CarteParrainageSaisie As Integer
                ' Reduces the sponsor cell to 0 or 1; a null or non-positive number counts as not
                ' entered.
                If IsDBNull(.Cells("CarteRemplace_Carte_Parrain").Value) OrElse Not .Cells("CarteRemplace_Carte_Parrain").Value > 0 Then
                    CarteParrainageSaisie = 0
                Else
                    CarteParrainageSaisie = 1
                End If


                ' The 0/1 flag is used as a Boolean, so any entered sponsor number on a
                ' non-printed ticket is checked.
                If CarteParrainageSaisie AndAlso Not .Cells("CarteRemplace_Imprimee").Value Then
                    ' Only the marker written by the CellChange lookup triggers this; a loaded row
                    ' whose stored number matches no host has an empty name instead.
                    If .Cells("Parrain").Text = sParrainInconnu Then
                        grdCarteRemplace.CellFocus(grdCarteRemplace.Rows(iCmp).Cells("CarteRemplace_Carte_Parrain"), "Ce numéro de carte de parrainage n'appartient à aucun hôte")
                        Return False
                    End If

                    ' A sponsor number must also not be one of the special cards listed in
                    ' ZZZ_CarteSpecial.
                    Dim sSQLCarteSpeciale As String = "  SELECT CarteSpecial_Carte AS ID, 'carte spéciale' AS TypeCarte "
                    sSQLCarteSpeciale = sSQLCarteSpeciale & " FROM ZZZ_CarteSpecial "
                    sSQLCarteSpeciale = sSQLCarteSpeciale & " WHERE CarteSpecial_Carte = " & .Cells("CarteRemplace_Carte_Parrain").Value

                    ds = New DataSet
                    If Not BDD.ExecuteSelect(sSQLCarteSpeciale, "CarteExistante", ds, False) Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If

                    If ds.Tables(0).Rows.Count > 0 Then
                        grdCarteRemplace.CellFocus(grdCarteRemplace.Rows(iCmp).Cells("CarteRemplace_Carte_Parrain"), "Ce numéro de carte de parrainage est déjà utilisé en tant que " & ds.Tables(0).Rows(0).Item("TypeCarte"))
                        Return False
                    End If

                End If

            End With
        Next

        ' Every row passed all checks.
        Return True
    End Function

#End Region

#Region "Suppression carte remplace"

    ''' <summary>
    ''' Deletes the selected tickets with one guard: the last ticket number given out by
    ''' CarteJetable.GetLastNumTJ is kept. When that ticket is the only row selected, a message
    ''' stops the deletion; among several rows, the DELETE statement itself leaves it out.
    ''' </summary>
    Private Sub DeleteCarteRemplace()
        Dim iNumTJCourant As Integer = CarteJetable.GetLastNumTJ
        Dim iNumTJ As Integer = 0

        ' Brings the last number to the short form shown in the disposable column, so offset + 57
        ' becomes 57.
        If iNumTJCourant > CarteJetable.PLAGE_TJ_DEBUT Then iNumTJCourant = iNumTJCourant - CarteJetable.PLAGE_TJ_DEBUT

        For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In grdCarteRemplace.Selected.Rows

            ' boolean si la carte est le dernier num de carte saisi
            If Int32.TryParse(row.Cells("CarteRemplace_Carte_CJ").Text, iNumTJ) Then
                ' This refusal only fires when exactly one row is selected.
                If grdCarteRemplace.Selected.Rows.Count = 1 AndAlso iNumTJ = iNumTJCourant Then
                    MessageBox.Show("Il n'est pas possible de supprimer le dernier ticket de remplacement imprimé par un Kiosk (afin de garantir l'unicité de chaque ticket imprimé).", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            End If

        Next


        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)

        Dim sSQL As String = ""
        Dim sId As String = ""
        For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In grdCarteRemplace.Selected.Rows
            If sId <> "" Then
                sId = sId & ", "
            End If
            ' Builds a comma-separated list of ids from the rows' text, such as "12, 15, 20".
            sId = sId & row.Cells("CarteRemplace_Id").Text

        Next
        sSQL = "DELETE FROM TSF_CarteRemplace "
        sSQL = sSQL & " WHERE CarteRemplace_Id IN (" & sId & ") "
        ' The OR IS NULL keeps tickets without a number in the delete, because <> compared with
        ' NULL is never true in SQL.
        sSQL = sSQL & " AND (CarteRemplace_Carte <> " & iNumTJCourant + CarteJetable.PLAGE_TJ_DEBUT
        sSQL = sSQL & " OR CarteRemplace_Carte Is Null)"

        If Not BDD.ExecuteDelete(sSQL) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' Reloads only after a successful delete.
            SelectListeCarteRemplace()
        End If

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Defaut)
    End Sub

#End Region

#Region "Majoration"

    ''' <summary>
    ''' Computes the surcharge for the row just added, the last grid row. It returns 0 when
    ''' UseMajoration is off, when the host has no surcharge rule for cards distributed at the kiosk
    ''' in the restaurant application and usage, or when the query fails; otherwise the host's
    ''' tariff and the first matching rule's amount and type go to Data.CalculMajoration.
    ''' </summary>
    Private Function GetMajoration() As Integer
        Dim ds As New DataSet
        Dim sSQL As String
        Dim bEnfant As Boolean = False
        Dim Montant As Integer = 0

        If ListParametre("UseMajoration").Parametre_Valeur Then
            ' The host id must already be written into the new last row when this runs.
            Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow = grdCarteRemplace.Rows(grdCarteRemplace.Rows.Count - 1)

            sSQL = " SELECT * "
            sSQL = sSQL & " FROM TSC_HoteMajoration"
            sSQL = sSQL & "   INNER JOIN TSC_Majoration ON TSC_HoteMajoration.Majoration_Id = TSC_Majoration.Majoration_Id"
            sSQL = sSQL & " WHERE Hote_Id = " & row.Cells("Hote_Id").Value
            sSQL = sSQL & "   AND Majoration_Objet = " & VELRELIA.Global.Majoration.Carte_Distribuee_Kiosk
            sSQL = sSQL & "   AND Appli_Id = " & Appli.Resto
            sSQL = sSQL & "   AND Majoration_Usage = " & Usage.Resto

            If Not BDD.ExecuteSelect(sSQL, "Majoration", ds) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
                Return 0
            End If

            If ds.Tables(0).Rows.Count > 0 Then
                Dim iTarif As Integer

                ' GetTarif fills iTarif, which CalculMajoration combines with the rule's amount
                ' and type.
                Data.GetTarif(row.Cells("Hote_Id").Value, Appli.Resto, Usage.Resto, 1, iTarif)
                Montant = Data.CalculMajoration(iTarif, ds.Tables(0).Rows(0).Item("Majoration_Montant"), ds.Tables(0).Rows(0).Item("Majoration_Type"))
            End If
        End If

        Return Montant
    End Function


#End Region

#Region "Insert / Update"

    ''' <summary>
    ''' Inserts the last grid row, the one created in add mode, as a new ticket, and returns True
    ''' when the insert succeeds. The database assigns the id through NextId, and the distribution
    ''' date is the current time rather than the cell value.
    ''' </summary>
    Private Function InsertCarteRemplace() As Boolean
        Dim bResultat As Boolean = False

        'curseur
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)

        With grdCarteRemplace.Rows(grdCarteRemplace.Rows.Count - 1)
            Dim sCarte As String = ""
            ' One stored column holds either number: the sponsor number raw when present,
            ' otherwise the disposable number plus the offset (42 becomes offset + 42), otherwise
            ' SQL Null.
            If Not IsDBNull(.Cells("CarteRemplace_Carte_Parrain").Value) Then
                sCarte = .Cells("CarteRemplace_Carte_Parrain").Value
            Else
                sCarte = IIf(IsDBNull(.Cells("CarteRemplace_Carte_CJ").Value), "Null", .Cells("CarteRemplace_Carte_CJ").Value + CarteJetable.PLAGE_TJ_DEBUT)
            End If

            Dim sSQL As String = "INSERT INTO TSF_CarteRemplace "
            sSQL = sSQL & "(CarteRemplace_Id, Hote_Id, CarteRemplace_Carte, CarteRemplace_DateDistrib, CarteRemplace_DateDebut, CarteRemplace_DateFin, "
            sSQL = sSQL & " CarteRemplace_Emploi, CarteRemplace_UtiliseAppli, CarteRemplace_Anomalie, CarteRemplace_Remarque, CarteRemplace_Imprimee) "
            sSQL = sSQL & "VALUES ("
            sSQL = sSQL & "NextId('TSF_CarteRemplace'), "
            sSQL = sSQL & .Cells("Hote_Id").Value & ", "
            sSQL = sSQL & sCarte & ", "
            sSQL = sSQL & ToDateBDD(Now) & ", "
            sSQL = sSQL & ToDateBDD(.Cells("CarteRemplace_DateDebut").Value) & ", "
            sSQL = sSQL & ToDateBDD(.Cells("CarteRemplace_DateFin").Value) & ", "
            sSQL = sSQL & .Cells("CarteRemplace_Emploi").Value & ", "
            sSQL = sSQL & IIf(IsDBNull(.Cells("CarteRemplace_UtiliseAppli").Value), "Null", .Cells("CarteRemplace_UtiliseAppli").Value) & ", "
            ' A new ticket always starts with a Null anomaly.
            sSQL = sSQL & "Null, "
            sSQL = sSQL & ToTxtBDD(.Cells("CarteRemplace_Remarque").Text) & ", "
            ' False.ToString gives the unquoted literal False, so the ticket is inserted as not
            ' printed.
            sSQL = sSQL & False.ToString & ") "

            If Not BDD.ExecuteInsert(sSQL) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                ' Runs before the reload because InsertMajoration reads the new ticket as the last
                ' grid row, and the reload replaces the grid with the sorted list.
                InsertMajoration()
                SelectListeCarteRemplace()
                bResultat = True
            End If
        End With

        'curseur
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Defaut)

        Return bResultat
    End Function


    ''' <summary>
    ''' Records the kiosk-card surcharge for the new row when UseMajoration is on and the row has a
    ''' disposable number; a sponsor-only ticket is not charged. The host's tariff and the debit and
    ''' credit accounts for its establishment and community are resolved first, then
    ''' Resto.SaveMajoration runs inside a transaction on Variables.BDD.
    ''' </summary>
    Private Sub InsertMajoration()
        If ListParametre("UseMajoration").Parametre_Valeur Then
            Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow = grdCarteRemplace.Rows(grdCarteRemplace.Rows.Count - 1)

            If Not IsDBNull(row.Cells("CarteRemplace_Carte_CJ").Value) Then

                Dim iTarif As Integer
                Data.GetTarif(row.Cells("Hote_Id").Value, Appli.Resto, Usage.Resto, 1, iTarif)

                Dim iCompteDebiteur As Integer = Data.GetDefaultCompte(row.Cells("Etab_Id").Value, Data.GetCompteAffect(Appli.Resto, row.Cells("Hote_EleCom").Value), 4)
                Dim iCompteCrediteur As Integer = Data.GetDefaultCompte(row.Cells("Etab_Id").Value, Data.GetCompteAffect(Appli.Resto, row.Cells("Hote_EleCom").Value), 7)

                ' The ticket was already inserted by a separate statement, so a failure from here
                ' on shows a message and leaves the ticket without its surcharge entry.
                If Not Variables.BDD.Open() Then
                    MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If

                If Not Variables.BDD.BeginTransaction(False) Then
                    MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If

                Resto.SaveMajoration(row.Cells("Hote_Id").Value, iTarif, Usage.Resto, Now, iCompteDebiteur, iCompteCrediteur, EncodeToBit(14), "Majoration carte distribuée au Kiosk", False, Utils.GetNumSerie.ToString, Nothing)

                If Not Variables.BDD.CommitTransaction(False) Then
                    MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If

                If Not Variables.BDD.Close Then
                    MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Writes back each row the grid reports as changed, inside one transaction, and reloads the
    ''' list once all updates, the commit and the close have succeeded. A failure shows the error
    ''' and jumps to FinUpdate, which only restores the cursor and returns False, so the form stays
    ''' in edit mode.
    ''' </summary>
    Private Function UpdateCarteRemplace() As Boolean
        Dim bResultat As Boolean = False

        'curseur
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)

        'Lancement d'une transaction
        If Not Variables.BDD.Open Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo FinUpdate
        End If

        If Not Variables.BDD.BeginTransaction(False) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo FinUpdate
        End If

        Dim sSQL As String
        For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In grdCarteRemplace.Rows
            If row.DataChanged Then
                'Modif de la carte
                Dim sCarte As String = ""
                ' Same card rule as InsertCarteRemplace: the sponsor number raw first, otherwise
                ' the disposable number plus the offset, otherwise Null.
                If Not IsDBNull(row.Cells("CarteRemplace_Carte_Parrain").Value) Then
                    sCarte = row.Cells("CarteRemplace_Carte_Parrain").Value
                Else
                    sCarte = IIf(IsDBNull(row.Cells("CarteRemplace_Carte_CJ").Value), "Null", row.Cells("CarteRemplace_Carte_CJ").Value + CarteJetable.PLAGE_TJ_DEBUT)
                End If

                ' The printed flag, the anomaly and the distribution date are not part of the
                ' update and keep their stored values.
                sSQL = "  UPDATE TSF_CarteRemplace"
                sSQL = sSQL & " SET"
                sSQL = sSQL & " Hote_Id = " & row.Cells("Hote_Id").Value
                sSQL = sSQL & ",CarteRemplace_Carte = " & sCarte
                sSQL = sSQL & ",CarteRemplace_DateDebut = " & ToDateBDD(row.Cells("CarteRemplace_DateDebut").Value)
                sSQL = sSQL & ",CarteRemplace_DateFin = " & ToDateBDD(row.Cells("CarteRemplace_DateFin").Value)
                sSQL = sSQL & ",CarteRemplace_Emploi = " & row.Cells("CarteRemplace_Emploi").Value
                sSQL = sSQL & ",CarteRemplace_UtiliseAppli = " & IIf(IsDBNull(row.Cells("CarteRemplace_UtiliseAppli").Value), "Null", row.Cells("CarteRemplace_UtiliseAppli").Value)
                sSQL = sSQL & ",CarteRemplace_Remarque = " & ToTxtBDD(row.Cells("CarteRemplace_Remarque").Text)
                sSQL = sSQL & " WHERE CarteRemplace_Id = " & row.Cells("CarteRemplace_Id").Value

                If Not Variables.BDD.ExecuteUpdate(sSQL, False) Then
                    MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    GoTo FinUpdate
                End If

            End If
        Next

        If Not Variables.BDD.CommitTransaction(False) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo FinUpdate
        End If

        If Not Variables.BDD.Close Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo FinUpdate
        End If

        SelectListeCarteRemplace()
        bResultat = True

' Common exit for success and failure; only the cursor is restored here.
FinUpdate:
        'curseur
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Defaut)

        Return bResultat
    End Function

#End Region

#Region "Impression"

    'retourne le dataset du résultat du grid
    Private Function EditionCarteRemplace() As DataSet
        ' Returns the DataSet bound by SelectListeCarteRemplace, hidden columns included, so the
        ' report gets every queried column.
        Return CType(grdCarteRemplace.DataSource, DataSet)
    End Function

    ''' <summary>
    ''' Prints the list: the grid's DataSet is written with its schema to an XML file in EditionDir,
    ''' and frmCrystal shows the report with a title built from the period and the host filter as
    ''' criteria text. A missing or empty DataSet only shows a message, and an exception while
    ''' writing or showing ends the processing and shows its message.
    ''' </summary>
    Private Sub Impression()
        Dim sPhysicalFileName As String = Variables.EditionDir & "\"
        Dim dsData As DataSet
        Dim iEtat As Integer
        Dim sTitre As String = String.Empty
        Dim sCritere As String = String.Empty
        Dim ht As Hashtable

        dsData = New DataSet
        ht = New Hashtable
        ' Passes the UseStagiaire setting to the report as a parameter.
        ht.Add("bUseStagiaire", CBool(ListParametre("UseStagiaire").Parametre_Valeur))

        'Recup du dataSet
        dsData = EditionCarteRemplace()

        'Recupere l'etat à afficher
        iEtat = VELRELIA.Edition.GeneralTS.CarteRemplace

        sTitre = "LISTE DES DEMANDES DE TICKET DE REMPLACEMENT" & vbCrLf
        ' Comparing short date strings ignores the time parts, so a one-day period gets a "Journée
        ' du" title and a longer one "Période du … au …".
        If tsPeriode.DateDebut.ToShortDateString = tsPeriode.DateFin.ToShortDateString Then
            sTitre = sTitre & vbCrLf & "Journée du " & DateTime.DateTime.ToShortDateString(tsPeriode.DateDebut, True)
        Else
            sTitre = sTitre & vbCrLf & "Période du " & tsPeriode.DateDebut.ToShortDateString & " au " & tsPeriode.DateFin.ToShortDateString
        End If

        sCritere = filterHote.WhereValueToText

        ' Stops before writing anything if the user cancelled the processing.
        If TraitementAnnule Then Exit Sub

        ' The file takes its name from the report number, with an .xml extension.
        sPhysicalFileName = sPhysicalFileName & iEtat.ToString & ".xml"

        If dsData Is Nothing OrElse dsData.Tables(0).Rows.Count = 0 Then
            StopTraitement()

            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)

        Else
            'Creation du fichier xml avec les données
            Try
                StopAnnulation()

                ' A file left by an earlier print is deleted before writing.
                If File.Exists(sPhysicalFileName) Then
                    File.Delete(sPhysicalFileName)
                End If

                'enregistrement des données
                dsData.WriteXml(sPhysicalFileName, XmlWriteMode.WriteSchema)

                'affichage de l'impression
                Dim frmC As New frmCrystal
                ' When all establishments are selected (0), establishment 1 is passed to the
                ' report.
                frmC.PrintEtat(iEtat, IIf(cboEtab.Value = 0, 1, cboEtab.Value), sTitre, sCritere, ht)
                ' The processing is stopped before the modal viewer opens, so the progress display
                ' ends while the report is on screen.
                StopTraitement()
                frmC.ShowDialog()
                frmC.Dispose()

            Catch ex As Exception
                StopTraitement()

                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If

    End Sub

#End Region

#Region "méthodes privées"

    ''' <summary>
    ''' En saisie, l'établissement, la période, la sélection et les autres actions sont bloqués.
    ''' </summary>
    Private Sub ModeControlCarteRemplace(ByVal bSaisie As Boolean)
        cboEtab.Enabled = Not bSaisie
        grpPeriode.Enabled = Not bSaisie
        grpSelection.Enabled = Not bSaisie
        cmdAppliquer.Enabled = Not bSaisie
        cmdImprimer.Enabled = Not bSaisie
        cmdNettoyerCarteRemplace.Enabled = Not bSaisie
        ' Leaving edit mode re-enables printing even when the list is empty; callers that reload
        ' afterwards reset it from the row count.
        ModeSaisie = bSaisie
    End Sub

    ''' <summary>
    ''' Each application has its own filter file. TSRestoELRETRA reads from a ELRETRA subfolder.
    ''' </summary>
    Private Sub InitFilter()
        filterHote.Appli = _Appli
        ' Called at load and whenever Appli changes, so the filter reads the file of the current
        ' application.
        filterHote.Fichier = Variables.FilterDir & IIf(_Appli = [Global].Appli.TSRestoELRETRA, "\ELRETRA", "\") & Filtre.Kiosk
    End Sub

    ''' <summary>
    ''' Purges tickets whose validity ended more than a month before today for hosts of the selected
    ''' establishments, sparing one reserved number. It counts them first, asks for confirmation
    ''' with that count, deletes with the same FROM and WHERE text, reports success or failure in
    ''' the report window and reloads the list.
    ''' </summary>
    Private Sub NettoyerCarteRemplace()
        Dim oRapport As New VELRELIA.Forms.frmRapport
        Dim ds As New DataSet
        Dim sSQL As String
        Dim sFromWhere As String

        'recupere le dernier ticket de remplacement signalé comme "kiosk"
        'pour le sauvegarder
        Dim iNumJetSave As Integer = CarteJetable.GetNextNumTJ() + 1

        ' cherche les cartes à supprimer
        sFromWhere = ""
        ' The same fragment feeds both the count and the DELETE, so both use identical criteria.
        sFromWhere = sFromWhere & " FROM TSF_CarteRemplace "
        ' Today's date minus one month, with the time dropped: on 15/05, tickets ending before
        ' 15/04 qualify; on 31/03 the limit is the last day of February, since AddMonths clamps
        ' the day.
        sFromWhere = sFromWhere & " WHERE CarteRemplace_DateFin < " & VELRELIA.Conversion.Convert.ToDateBDD(Now.AddMonths(-1).ToShortDateString) & " "
        ' Spares the ticket numbered offset + iNumJetSave; because <> compared with NULL is never
        ' true, tickets without a number are not purged either.
        sFromWhere = sFromWhere & "   AND CarteRemplace_Carte <> " & iNumJetSave + CarteJetable.PLAGE_TJ_DEBUT
        sFromWhere = sFromWhere & "   AND Hote_Id IN (SELECT Hote_Id FROM TSF_Hote "
        ' Establishment 0 again means all establishments from GetListEtab.
        If cboEtab.Value <> 0 Then
            sFromWhere = sFromWhere & " WHERE Etab_Id = " & cboEtab.Value & " "
        Else
            sFromWhere = sFromWhere & " WHERE Etab_Id IN (" & GetListEtab() & ") "
        End If
        sFromWhere = sFromWhere & "   )"

        sSQL = "  SELECT DISTINCT CarteRemplace_Id "
        sSQL = sSQL & sFromWhere

        If Not BDD.ExecuteSelect(sSQL, "CarteRemplaceAPurger", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        'alerte
        Dim nbPurge As Integer = ds.Tables("CarteRemplaceAPurger").Rows.Count
        If nbPurge = 0 Then
            MessageBox.Show("Aucun ticket de remplacement à purger", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' The placeholders get the count and an "s" for more than one ticket: 3 gives "3" and "s",
        ' while 1 gives "1" and "".
        If MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxNettoyerCarteRemplace").Replace("[NB_CARTEREMPLACE]", nbPurge).Replace("[S]", IIf(nbPurge > 1, "s", "")), _
                           Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then

            Exit Sub
        End If

        'curseur
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)

        'Raz du rapport
        Variables.Rapport.Clear()

        'supprime les fiches
        sSQL = "  DELETE "
        sSQL = sSQL & sFromWhere
        If Not BDD.ExecuteDelete(sSQL) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Variables.Rapport.Add(rmErreur.GetString("NettoyageCarteRemplaceKo"))
            ' Only the failure case changes the report's Succes flag.
            oRapport.Succes = False
        Else
            Variables.Rapport.Add(rmErreur.GetString("NettoyageCarteRemplaceOk"))
        End If

        'curseur
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Defaut)

        'affiche le rapport
        oRapport.AfficheRapport(VELRELIA.Global.Variables.Rapport.Rtf)

        ' Reloads the list whether or not the purge succeeded.
        SelectListeCarteRemplace()

    End Sub

#End Region

#Region " Code Auto-généré "

    ''' <summary>
    ''' Initialises the window while it is hidden: all establishments, the host filter file, a
    ''' period set with InitDate.Jour, and the edit buttons.
    ''' </summary>
    Public Overrides Sub ChargeFeuille()

        'rend la fenetre invisible
        Me.Visible = False

        'Init Etablissement
        cboEtab.InitTous()

        'initialise le filtre hotelier
        InitFilter()

        'init période
        tsPeriode.InitPeriode(VELRELIA.ControlsLook.TS_Periode.InitDate.Jour)

        'init boutons édition
        BoutonsCarteRemplace.AccesBoutons(Droit.Edition)

        ' Adding stays off until cmdAppliquer_Click has loaded a list.
        BoutonsCarteRemplace.AjoutEnabled = False

        'rend la fenetre visible
        Me.Visible = True
        Me.Focus()
    End Sub

#End Region

End Class
