' Runs SQL actions through BDD on the host record identified by _Hote_Id and refreshes the form
' from the results. CacheHote and BloqueHote each run one UPDATE, log an event with SetEvenFiche
' and reload the record with SelectListeHote. UpdateGroupeHote rewrites the host's group links
' from the grdGroupe grid inside one transaction. SelectRecap runs a series of existence queries
' into one shared DataSet and shows or hides a summary icon for each. ChargeTabConfiguration
' applies rights and loads data for the selected configuration tab, and AnnulePropager rolls back
' and closes the pending transaction.
Option Strict Off
Option Explicit On

Imports Infragistics.Win
Imports VELRELIA.Affichage.Affichage
Imports VELRELIA.Conversion
Imports VELRELIA.Data
Imports VELRELIA.Evenement
Imports VELRELIA.Global
Imports VELRELIA.Config
Imports VELRELIA.Graphisme
Imports VELRELIA.Environnement
Imports VELRELIA.Resource

Partial Public Class frmHote
	Inherits VELRELIA.Forms.FormTS

	''' <summary>
	''' Sets Hote_Cache to True for the current host. On success it logs a modification event with
	''' the localized message and reloads the record, passing False to SelectListeHote where
	''' BloqueHote passes True.
	''' </summary>
	Private Sub CacheHote()
        ' The wait cursor is reset at the end on both the failure and success paths, because
        ' neither branch exits early.
        Cursor.Current = CType(Curseur(Curseurs.Attente), Cursor)
		Dim SQL As String

        'Initialisation de la requete
        SQL = "UPDATE TSF_Hote "
        SQL = SQL & "SET "
        SQL = SQL & vbTab & "Hote_Cache = True "
        ' _Hote_Id is written as a bare numeric literal, so it must hold an integer-like value for
        ' the statement to parse.
        SQL = SQL & "WHERE Hote_Id = " & _Hote_Id & " "

        'Execution de la requete
        If BDD.ExecuteUpdate(SQL) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            SetEvenFiche(_Hote_Id, Acte.Modif, rmMessage.GetString("even_fiche_cache"))
            
		    'Rechargement de la fiche
            SelectListeHote(_Hote_Id, False)
        End If

        Cursor.Current = CType(Curseur(Curseurs.Defaut), Cursor)
	End Sub

	''' <summary>
	''' Writes the current state of chkFicheBloque into Hote_Fiche_Bloque, so the same routine both
	''' locks and unlocks the record depending on the checkbox.
	''' </summary>
	Private Sub BloqueHote()
        Cursor.Current = CType(Curseur(Curseurs.Attente), Cursor)
		Dim SQL As String

        'Initialisation de la requete
        SQL = "UPDATE TSF_Hote "
        SQL = SQL & "SET "
        ' The Boolean is concatenated, so VB turns it into the text True or False, and the
        ' database must accept that text as a boolean literal.
        SQL = SQL & vbTab & "Hote_Fiche_Bloque = " & chkFicheBloque.Checked & " "
        SQL = SQL & "WHERE Hote_Id = " & _Hote_Id & " "

        'Execution de la requete
        If BDD.ExecuteUpdate(SQL) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' The event type follows the new state: Acte.Verrou with the lock message when
            ' checked, and Acte.DeVerrou with the restore message when unchecked.
            If chkFicheBloque.Checked = True Then
                SetEvenFiche(_Hote_Id, Acte.Verrou, rmMessage.GetString("even_fiche_bloque"))
            Else
                SetEvenFiche(_Hote_Id, Acte.DeVerrou, rmMessage.GetString("even_restauration_fiche_bloque"))
            End If

		    'Rechargement de la fiche
            SelectListeHote(_Hote_Id, True)
        End If

        Cursor.Current = CType(Curseur(Curseurs.Defaut), Cursor)
	End Sub

    ''' <summary>
    ''' Replaces the host's rows in TSF_GroupeHote with the grid rows whose Selection cell is
    ''' checked. It first deletes every existing link, then inserts one row per checked group, all
    ''' between the BeginTransaction and CommitTransaction calls made here.
    ''' </summary>
    Private Sub UpdateGroupeHote()
        Cursor.Current = CType(Curseur(Curseurs.Attente), Cursor)
        Dim SQL As String
        Dim GroupeRow As UltraWinGrid.UltraGridRow
        Dim GroupeRowEnum As UltraWinGrid.RowEnumerator

        ' The connection is opened and the transaction begun before any statement, so the delete
        ' and every insert below belong to the single transaction committed after the loop.
        If BDD.Open() = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If BDD.BeginTransaction(False) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = CType(Curseur(Curseurs.Defaut), Cursor)
            Exit Sub
        End If

        'Init requete
        SQL = "DELETE "
        ' Deleting all links first makes the saved membership exactly the checked set. For
        ' example, with groups 3 and 5 stored and 5 and 7 now checked, the delete removes 3 and 5
        ' and the loop inserts 5 and 7. Unchecking every group leaves the host with no rows.
        SQL = SQL & "FROM TSF_GroupeHote "
        SQL = SQL & "WHERE Hote_Id = " & _Hote_Id & " "

        'Execution de la requete
        If BDD.ExecuteDelete(SQL, False) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        'Mise à jour des groupes
        GroupeRowEnum = CType(grdGroupe.Rows.GetEnumerator(), UltraWinGrid.RowEnumerator)
        ' Walks the top-level rows of grdGroupe through its enumerator. Rows whose Selection cell
        ' converts to False are skipped.
        Do While GroupeRowEnum.MoveNext()
            GroupeRow = GroupeRowEnum.Current()

            If CType(GroupeRow.Cells("Selection").Value, Boolean) Then

                'Init requete
                SQL = " INSERT INTO TSF_GroupeHote ("
                SQL = SQL & " Hote_Id, Groupe_Id "
                SQL = SQL & " ) VALUES ( "
                ' Groupe_Id comes straight from the grid cell and is concatenated as a numeric
                ' literal next to _Hote_Id.
                SQL = SQL & _Hote_Id & "," & GroupeRow.Cells("Groupe_Id").Value & ")"

                'Execution de la requete
                If BDD.ExecuteInsert(SQL, False) = False Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If

            End If
        Loop

        ' The commit is reached only after the delete and every insert have returned True.
        If BDD.CommitTransaction(False) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = CType(Curseur(Curseurs.Defaut), Cursor)
            Exit Sub
        End If

        If BDD.Close() = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        'Tri de la grille
        grdGroupe.Bands(0).SortedColumns.Clear()
        ' The True argument sorts Selection in descending order, which puts checked groups (True)
        ' ahead of unchecked ones after saving.
        grdGroupe.Bands(0).SortedColumns.Add("Selection", True)

        Cursor.Current = CType(Curseur(Curseurs.Defaut), Cursor)
    End Sub

    ''' <summary>
    ''' Refreshes the summary icons for the current host. Each icon is first hidden, then shown only
    ''' if its query returns at least one row or its helper returns True. All queries fill
    ''' differently named tables of the one dsTemp DataSet. On any query failure the error is shown
    ''' and the routine exits, so icons later in the sequence keep whatever visibility they had
    ''' before.
    ''' </summary>
    Private Sub SelectRecap()
        Dim rowTemp As DataRow
        Dim dsTemp As DataSet = New DataSet
        Dim SQL As String
        Dim value As Integer

        '-Acces()
        imgAcces.Visible = False

        ' The UNION joins readers reached through the host's groups with readers assigned to the
        ' host directly. A row from either side is enough to show imgAcces.
        SQL = "  SELECT Lecteur_Id"
        SQL = SQL & " FROM ACC_GroupeLecteur"
        SQL = SQL & " INNER JOIN TSF_GroupeHote ON TSF_GroupeHote.Groupe_Id = ACC_GroupeLecteur.Groupe_Id"
        SQL = SQL & " WHERE Hote_Id = " & _Hote_Id
        SQL = SQL & " UNION"
        SQL = SQL & " SELECT Lecteur_Id"
        SQL = SQL & " FROM ACC_HoteLecteur"
        SQL = SQL & " WHERE Hote_Id = " & _Hote_Id

        If BDD.ExecuteSelect(SQL, "Acces", dsTemp) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If dsTemp.Tables("Acces").Rows.Count > 0 Then
            imgAcces.Visible = True
        End If

        '-Aide()
        imgAide.Visible = IsEleveAide(_Hote_Id, Now.Date)

        '-Cafet()
        imgCafet.Visible = False

        ' Looks for in-service restaurant rights of the Acces application, granted either to the
        ' host directly or through the regime chosen in cboRegime. True::Boolean is PostgreSQL
        ' cast syntax.
        SQL = "  SELECT TSF_DroitResto.DroitResto_Id"
        SQL = SQL & " FROM TSF_DroitResto"
        SQL = SQL & " INNER JOIN TSF_HoteDroitResto ON TSF_HoteDroitResto.DroitResto_Id = TSF_DroitResto.DroitResto_Id"
        SQL = SQL & " WHERE Hote_Id = " & _Hote_Id
        SQL = SQL & " AND Appli_Id = " & EnumApplications.Acces
        SQL = SQL & " AND DroitResto_En_Service = True::Boolean"
        SQL = SQL & " UNION"
        SQL = SQL & " SELECT TSF_DroitResto.DroitResto_Id"
        SQL = SQL & " FROM TSF_DroitResto"
        SQL = SQL & " INNER JOIN TSF_RegimeDroitResto ON TSF_RegimeDroitResto.DroitResto_Id = TSF_DroitResto.DroitResto_Id"
        ' cboRegime.Value is concatenated as it stands, so the regime combo must hold a value for
        ' this branch of the UNION to be valid SQL.
        SQL = SQL & " WHERE Regime_Id = " & cboRegime.Value
        SQL = SQL & " AND Appli_Id = " & EnumApplications.Acces
        SQL = SQL & " AND DroitResto_En_Service = True::Boolean"

        If BDD.ExecuteSelect(SQL, "Cafet", dsTemp) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If dsTemp.Tables("Cafet").Rows.Count > 0 Then
            imgCafet.Visible = True
        End If

        '-Cas Particulier()
        imgCasParticulier.Visible = False

        ' A row comes back only when this host's own Hote_Cas_Particulier flag is true.
        SQL = "  SELECT Hote_Id"
        SQL = SQL & " FROM TSF_Hote"
        SQL = SQL & " WHERE Hote_Id = " & _Hote_Id
        SQL = SQL & " AND Hote_Cas_Particulier = True::Boolean"

        If BDD.ExecuteSelect(SQL, "CasParticulier", dsTemp) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If dsTemp.Tables("CasParticulier").Rows.Count > 0 Then
            imgCasParticulier.Visible = True
        End If

        '-Clef()
        imgClef.Visible = False

        ' Any row in GCL_Pret for this host shows imgClef, with no date or state filter.
        SQL = "  SELECT Hote_Id"
        SQL = SQL & " FROM GCL_Pret"
        SQL = SQL & " WHERE Hote_Id = " & _Hote_Id

        If BDD.ExecuteSelect(SQL, "Clef", dsTemp) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If dsTemp.Tables("Clef").Rows.Count > 0 Then
            imgClef.Visible = True
        End If

        '-Document()
        imgDocument.Visible = False

        SQL = "  SELECT Hote_Id"
        SQL = SQL & " FROM TSF_Document"
        SQL = SQL & " WHERE Hote_Id = " & _Hote_Id

        If BDD.ExecuteSelect(SQL, "Document", dsTemp) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If dsTemp.Tables("Document").Rows.Count > 0 Then
            imgDocument.Visible = True
        End If

        '-Groupe()
        imgGroupe.Visible = False

        SQL = "  SELECT Hote_Id"
        SQL = SQL & " FROM TSF_GroupeHote"
        SQL = SQL & " WHERE Hote_Id = " & _Hote_Id

        If BDD.ExecuteSelect(SQL, "Groupe", dsTemp) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If dsTemp.Tables("Groupe").Rows.Count > 0 Then
            imgGroupe.Visible = True
        End If

        '-Majoration()
        imgMajoration.Visible = False

        SQL = "  SELECT Majoration_Id"
        SQL = SQL & " FROM TSC_HoteMajoration"
        SQL = SQL & " WHERE Hote_Id = " & _Hote_Id

        If BDD.ExecuteSelect(SQL, "Majoration", dsTemp) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If dsTemp.Tables("Majoration").Rows.Count > 0 Then
            imgMajoration.Visible = True
        End If

        '-Opposition()
        imgOpposition.Visible = IsInOpposition(_Hote_Id, Now, False)
        '-Photocop()
        imgPhotocop.Visible = False

        ' A photocopy setting counts only when it is positive and today lies within its optional
        ' start and end dates, where a null date leaves that side open. For example, a null start
        ' and an end of tomorrow matches today.
        SQL = "  SELECT HoteProfil_Photocopie"
        SQL = SQL & " FROM TSF_HoteProfil"
        SQL = SQL & " WHERE Hote_Id = " & _Hote_Id
        SQL = SQL & " AND (HoteProfil_Photocopie Is Not Null AND HoteProfil_Photocopie > 0)"
        ' ToDateBDD formats the current date and time for the query. The same call is repeated for
        ' the start and end comparisons.
        SQL = SQL & " AND (HoteProfil_Photocopie_Debut Is Null OR (HoteProfil_Photocopie_Debut Is Not Null AND HoteProfil_Photocopie_Debut <= " & ToDateBDD(Now.ToString) & "))"
        SQL = SQL & " AND (HoteProfil_Photocopie_Fin Is Null OR (HoteProfil_Photocopie_Fin Is Not Null AND HoteProfil_Photocopie_Fin >= " & ToDateBDD(Now.ToString) & "))"

        If BDD.ExecuteSelect(SQL, "Photocop", dsTemp) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If dsTemp.Tables("Photocop").Rows.Count > 0 Then
            rowTemp = dsTemp.Tables("Photocop").Rows(0)

            ' Only the first matching row is read, and its value must also pass
            ' Photocop.IsPhotocopAutorise before the icon is shown.
            value = CInt(rowTemp.Item("HoteProfil_Photocopie"))

            If value <> 0 Then
                If Photocop.IsPhotocopAutorise(value) = True Then
                    imgPhotocop.Visible = True
                End If
            End If
        End If

        '-Planning()
        imgPlanning.Visible = False

        SQL = "  SELECT Hote_Id"
        SQL = SQL & " FROM TSF_PlanningPresence"
        SQL = SQL & " WHERE Hote_Id = " & _Hote_Id

        If BDD.ExecuteSelect(SQL, "Planning", dsTemp) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If dsTemp.Tables("Planning").Rows.Count > 0 Then
            imgPlanning.Visible = True
        End If

        '-Present()
        imgPresent.Visible = IsPresent(_Hote_Id, Now)

        '-Quota()
        imgQuota.Visible = False

        ' A quota applies when it is in force today, with null dates left open. It must either
        ' name this host directly, or name no host and target one of the host's groups in
        ' TSF_GroupeHote.
        SQL = "  SELECT Quota_Id"
        SQL = SQL & " FROM TSF_Quota"
        SQL = SQL & " WHERE (Quota_Debut Is Null OR (Quota_Debut Is Not Null AND Quota_Debut <= " & ToDateBDD(Now.ToString) & "))"
        SQL = SQL & " AND (Quota_Fin Is Null OR (Quota_Fin Is Not Null AND Quota_Fin >= " & ToDateBDD(Now.ToString) & "))"
        SQL = SQL & " AND ("
        SQL = SQL & " (Hote_Id Is Null AND Groupe_Id In (SELECT Groupe_Id From TSF_GroupeHote WHERE Hote_Id = " & _Hote_Id & "))"
        SQL = SQL & " OR"
        SQL = SQL & " (Hote_Id = " & _Hote_Id & ")"
        SQL = SQL & " )"

        If BDD.ExecuteSelect(SQL, "Quota", dsTemp) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If dsTemp.Tables("Quota").Rows.Count > 0 Then
            imgQuota.Visible = True
        End If

        '-Reservation()
        imgReservation.Visible = False

        ' The reservation check runs only when three conditions hold, tested in order with AndAlso
        ' so the later ones are skipped once one fails. The Reserv application must be active, the
        ' establishment chosen in cboEtab must not have the ReservNonModif authorisation bit, and
        ' IsReservActive must report reservations active now for that establishment, _Hote_EleCom
        ' and mode.
        If ListAppli.Item(EnumApplications.Reserv).IsActivate() = True _
            AndAlso IsBitTrue(CInt(ListExploitSelf.Item(CLng(cboEtab.Value)).ExploitSelf_Autorisations), ExploitSelfAutorisations.ReservNonModif) = False _
            AndAlso IsReservActive(cboEtab.Value, _Hote_EleCom, cboMode.Value, 0, Now) = True Then

            SQL = "  SELECT HoteProfil_Reserve"
            SQL = SQL & " FROM TSF_HoteProfil"
            SQL = SQL & " WHERE Hote_Id = " & _Hote_Id
            SQL = SQL & " AND HoteProfil_Reserve Is Not Null "

            If BDD.ExecuteSelect(SQL, "Reservation", dsTemp) = False Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            If dsTemp.Tables("Reservation").Rows.Count > 0 Then
                rowTemp = dsTemp.Tables("Reservation").Rows(0)

                ' Takes the non-null HoteProfil_Reserve from the first row. The icon is shown only
                ' if IsReservDispense returns False for that value.
                value = CInt(rowTemp.Item("HoteProfil_Reserve"))

                If IsReservDispense(value) = False Then
                    imgReservation.Visible = True
                End If
            End If
        End If

        '-Self()
        imgSelf.Visible = False

        ' Same shape as the Cafet query, but for rights of the EnumApplications.Kiosque
        ' application.
        SQL = "  SELECT TSF_DroitResto.DroitResto_Id"
        SQL = SQL & " FROM TSF_DroitResto"
        SQL = SQL & " INNER JOIN TSF_HoteDroitResto ON TSF_HoteDroitResto.DroitResto_Id = TSF_DroitResto.DroitResto_Id"
        SQL = SQL & " WHERE Hote_Id = " & _Hote_Id
        SQL = SQL & " AND Appli_Id = " & EnumApplications.Kiosque
        SQL = SQL & " AND DroitResto_En_Service = True::Boolean"
        SQL = SQL & " UNION"
        SQL = SQL & " SELECT TSF_DroitResto.DroitResto_Id"
        SQL = SQL & " FROM TSF_DroitResto"
        SQL = SQL & " INNER JOIN TSF_RegimeDroitResto ON TSF_RegimeDroitResto.DroitResto_Id = TSF_DroitResto.DroitResto_Id"
        SQL = SQL & " WHERE Regime_Id = " & cboRegime.Value
        SQL = SQL & " AND Appli_Id = " & EnumApplications.Kiosque
        SQL = SQL & " AND DroitResto_En_Service = True::Boolean"

        If BDD.ExecuteSelect(SQL, "Self", dsTemp) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If dsTemp.Tables("Self").Rows.Count > 0 Then
            imgSelf.Visible = True
        End If
    End Sub

	''' <summary>
	''' Sets the selected tab's Tag to True, then applies rights, consult mode and data loading for
	''' that tab's key.
	''' </summary>
	Private Sub ChargeTabConfiguration()
		tabConfiguration.SelectedTab.Tag = True

        'Changement libéllé I.B.A.N
        If Variables.ConfigGeneral.Config_NormeSepa_IBANBIC = True Then
            tabConfiguration.Tabs.Item("RIB").Text = "I.B.A.N."
        Else
            tabConfiguration.Tabs.Item("RIB").Text = "R.I.B."
        End If

        ' Opposition, Quota and Planning use Droit.lecture, while Majoration, RIB, Message and
        ' EspaceNum use their own rights. A key with no case here gets only the caption update and
        ' the final validation.
        Select Case tabConfiguration.SelectedTab.Key
            Case "Opposition"
                AccesTab(Droit.lecture, tabConfiguration.Tabs.Item("Opposition"))
                BoutonsOpposition.AccesBoutons(Droit.lecture)
                lnkPropagerOpposition.AccesBoutons(Droit.lecture)
                AccesControl(Droit.lecture, cmdNettoyerOpposition)

                BoutonsOpposition.ModeEdit = ControlsLook.ModeEdit.Consult
                grdOpposition.ModeEdit = ControlsLook.ModeEdit.Consult

                ' The reason and reader lookup lists are filled before SelectListeOpposition runs.
                ' Quota follows the same order with frequencies and readers.
                ListOppositionRaison = ListeOppositionRaison()
                ListLecteurOpposition = ListeLecteur()
                SelectListeOpposition()

            Case "Quota"
                AccesTab(Droit.lecture, tabConfiguration.Tabs.Item("Quota"))
                BoutonsQuota.AccesBoutons(Droit.lecture)
                lnkPropagerQuota.AccesBoutons(Droit.lecture)
                AccesControl(Droit.lecture, cmdNettoyerQuota)

                BoutonsQuota.ModeEdit = ControlsLook.ModeEdit.Consult
                grdQuota.ModeEdit = ControlsLook.ModeEdit.Consult

                ListFrequence = ListeFrequence()
                ListLecteurQuota = ListeLecteur()
                SelectListeQuota()

            Case "Majoration"
                AccesTab(Droit.mnuConfigMajoration, tabConfiguration.Tabs.Item("Majoration"))
                BoutonsMajoration.AccesBoutons(Droit.mnuConfigMajoration)

                BoutonsMajoration.ModeEdit = ControlsLook.ModeEdit.Consult
                grdMajoration.ModeEdit = ControlsLook.ModeEdit.Consult

                SelectListeMajoration()
                SelectListeMajorationHistorique()

            Case "Planning"
                AccesTab(Droit.lecture, tabConfiguration.Tabs.Item("Planning"))
                BoutonsPlanningPresence.AccesBoutons(Droit.lecture)
                lnkPropagerPlanning.AccesBoutons(Droit.lecture)

                BoutonsPlanningPresence.ModeEdit = ControlsLook.ModeEdit.Consult

                ' Si on accède à cet onglet pour la toute première fois (et pendant l'année scolaire)
                ' on affiche donc le mois actuel et non le mois de Septembre tel que dans le designer
                If (Now < DateDebutAnneeSco.AddMonths(6)) Then
                    ' Before the midpoint of the school year (start plus six months), the calendar
                    ' opens on the start month, and otherwise on the month six months later. For
                    ' example, with a year starting in September, a November date shows from
                    ' September and an April date shows from March.
                    calPlanningPresence.FirstMonth = calPlanningPresence.CalendarInfo.GetMonth(DateDebutAnneeSco)
                Else
                    calPlanningPresence.FirstMonth = calPlanningPresence.CalendarInfo.GetMonth(DateDebutAnneeSco.AddMonths(6))
                End If

                ' The calendar is limited to the school-year range given by DateDebutAnneeSco and
                ' DateFinAnneeSco.
                calPlanningPresence.CalendarInfo.MinDate = DateDebutAnneeSco
                calPlanningPresence.CalendarInfo.MaxDate = DateFinAnneeSco
                cmdPlanningEffacer.Enabled = False

                'lecture de la variable, si activée ,on affiche 1, sinon 0
                If Variables.ConfigTS.Value("bVisuPresenceSousFormeAbsence", False) = True Then
                    ' optPresenceAbsence becomes 1 when the bVisuPresenceSousFormeAbsence setting
                    ' is on; its lookup defaults to False.
                    optPresenceAbsence.Value = 1
                Else
                    optPresenceAbsence.Value = 0
                End If

                ' Exactly one label pair is visible: the present labels for value 0 and the absent
                ' labels for any other value.
                lblPresent1.Visible = (optPresenceAbsence.Value = 0)
                lblPresent2.Visible = (optPresenceAbsence.Value = 0)
                lblAbsent1.Visible = (optPresenceAbsence.Value <> 0)
                lblAbsent2.Visible = (optPresenceAbsence.Value <> 0)
                SelectPlanning()

            Case "RIB"
                AccesTab(Droit.Administrateur, tabConfiguration.Tabs.Item("RIB"))
                ' Host, lock state and establishment are set on ctrlHoteRib before ChargeRib is
                ' called, so the load sees the current values.
                ctrlHoteRib.Hote_Id = _Hote_Id
                ctrlHoteRib.Hote_Fiche_Bloque = chkFicheBloque.Checked
                ctrlHoteRib.Etab_Id = cboEtab.Value
                ctrlHoteRib.ChargeRib()

            Case "Message"
                BoutonsMessage.AccesBoutons(Droit.mnuFichierMessage)
                BoutonsMessage.ModeEdit = ControlsLook.ModeEdit.Consult
                grdMessage.ModeEdit = ControlsLook.ModeEdit.Consult
                SelectListeMessage()

            Case "EspaceNum"
                AccesTab(Droit.mnuFichierMessage, tabConfiguration.Tabs.Item("EspaceNum"))
                BoutonsEspaceNum.AccesBoutons(Droit.mnuFichierMessage)
                SelectListeEspaceNum()
        End Select

        ' Runs after every branch, including a tab key with no matching case.
        ValideControlConfiguration(False)
	End Sub

	''' <summary>
	''' Abandons a propagation by hiding the main form's progress bar, rolling back the pending
	''' transaction and closing the connection. If the rollback fails, the error is shown and Close
	''' is not attempted.
	''' </summary>
	Private Sub AnnulePropager()
		fMain.ProgressBar.Visible = False

		If BDD.RollbackTransaction(False) = False Then
			MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Exit Sub
		End If

		If BDD.Close() = False Then
			MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Exit Sub
		End If
	End Sub
	
End Class
