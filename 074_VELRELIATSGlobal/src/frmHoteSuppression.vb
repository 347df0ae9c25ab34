' Lists hosts that may be deleted and lets the user delete or archive the ticked ones. Changing
' the establishment combo or the host filter clears the grid, and the grid's Cleared event brings
' back the Apply button. Apply runs SelectListeHote through StartTraitement: it queries the hosts,
' keeps only those whose GetTypeSuppression result is not AUCUN, and binds them with a Boolean
' "Select" column added. After a Yes/No confirmation, DeleteHote handles every ticked row in a
' single transaction, then shows a report and clears the grid.
Option Strict Off
Option Explicit On

Imports VELRELIA.Global
Imports VELRELIA.Forms.Form
Imports VELRELIA.Forms
Imports VELRELIA.ControlsLook
Imports VELRELIA.Affichage.Affichage
Imports VELRELIA.Ressources
Imports System.Resources
Imports VELRELIA.Global.Data
Imports Infragistics.Win.UltraWinGrid

Imports VELRELIA.ControlsActif

Public Class frmHoteSuppression
    Inherits FormTS
#Region " Code généré par le Concepteur Windows Form "

    ''' <summary>
    ''' Messages and grid header labels are read from resource tables, mostly under keys prefixed
    ''' with the form's Name.
    ''' </summary>
    Private rmMessage As New System.Resources.ResourceManager("VELRELIA.Ressources.Message_TSGlobal", GetType(Ressources.Ressources).Assembly)
    Private rmLibelle As New System.Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSGlobal", GetType(Ressources.Ressources).Assembly)


    Public Sub New()
        MyBase.New()

        'Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()

    End Sub

#End Region

#Region " Evènements "

    Private Sub filterHote_SelectChanged() Handles filterHote.SelectChanged
        InitGrid()
    End Sub

    Private Sub cboEtab_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboEtab.ValueChanged
        InitGrid()
    End Sub

    ''' <summary>
    ''' The button stays hidden until the grid is cleared again.
    ''' </summary>
    Private Sub cmdAppliquer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAppliquer.Click
        StartTraitement(AddressOf SelectListeHote, grdHote.ProgressBar)
        cmdAppliquer.Visible = False
    End Sub

    Private Sub grdHote_Cleared() Handles grdHote.Cleared
        cmdAppliquer.Visible = True
    End Sub

    ''' <summary>
    ''' Only asks for confirmation when the grid holds rows. Rows are acted on only if their Select
    ''' cell is ticked.
    ''' </summary>
    Private Sub BoutonsSuppression_SupprimerClick() Handles BoutonsSuppression.SupprimerClick
        If grdHote.Rows.Count > 0 then
            If MessageBox.Show(rmMessage.GetString(Me.Name + ".MsgBoxSupprHote"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.Yes Then
                DeleteHote()
            End If
        End If
    End Sub
#End Region

#Region " Procedures "

#Region " Grid "

    ''' <summary>
    ''' Empties the grid, so any loaded list is dropped and must be reloaded with Apply.
    ''' </summary>
    Private Sub InitGrid()
        grdHote.Clear()
    End Sub
#End Region

#Region " Select "

    Private Sub SelectListeHote()
        Dim rowTrait As DataRow
        Dim dsHote As DataSet
        Dim select_ As String
        Dim dtHote As DataTable
        Dim rowHote As DataRow


        ' DISTINCT with two LEFT JOINs keeps hosts that have no division or no regime; their
        ' Division_Divcod and Regime_Lib come back null.
        select_ = "SELECT DISTINCT TSF_Hote.Hote_Id, TSF_Hote.HoteInfos_Id, "
        select_ &= "	TSF_Hote.Hote_EleCom, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, "
        select_ &= "	TSF_Division.Division_Divcod, TSF_Regime.Regime_Lib, "
        select_ &= "	TSF_Hote.Hote_Mode, TSF_Hote.Hote_Carte "
        select_ &= "FROM TSF_Hote "
        select_ &= "	LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        select_ &= "	LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
        select_ &= "WHERE TSF_Hote.Hote_Supprime = False "
        ' An establishment value of 0 means no single establishment is chosen. The query is then
        ' limited to the list returned by Autorisation.GetListEtab.
        If cboEtab.Value <> 0 Then
            select_ &= "	AND TSF_Hote.Etab_Id = " & cboEtab.Value & " "
        Else
            select_ &= "	AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
        End If
        ' Unless the bVisuDivisionSortante setting is on (default False), hosts in an outgoing
        ' division are excluded. Hosts with no division are kept explicitly, because the
        ' Division_Sortante test alone is null for them.
        If Not Variables.ConfigTS.Value("bVisuDivisionSortante", False) Then
            select_ &= "	AND (TSF_Division.Division_Sortante = False "
            select_ &= "		OR TSF_Hote.Division_Id IS Null) "
        End If
        ' WhereValue is pasted verbatim between the WHERE conditions and ORDER BY, so it has to be
        ' a fragment that continues the WHERE clause.
        If filterHote.Checked Then
            select_ &= filterHote.WhereValue & " "
        End If
        select_ &= "ORDER BY TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre "

        dsHote = New DataSet
        If Not Variables.BDD.ExecuteSelect(select_, "Hote", dsHote) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Cancellation is checked after the query, after the table is built and after each host,
        ' and every check leaves an empty grid.
        If TraitementAnnule Then
            AnnulationSelectListeHote()
            Exit Sub
        End If


        ' Every column except TypeSuppression is declared String, so the ids are held as text.
        ' DeleteHote converts them back with CInt/CLng.
        dtHote = New DataTable("Hote")
        dtHote.Columns.Add("Hote_Id", GetType(String))
        dtHote.Columns.Add("HoteInfos_Id", GetType(String))
        dtHote.Columns.Add("Hote_EleCom", GetType(String))
        dtHote.Columns.Add("Hote_EleNom", GetType(String))
        dtHote.Columns.Add("Hote_ElePre", GetType(String))
        dtHote.Columns.Add("Division_Divcod", GetType(String))
        dtHote.Columns.Add("Regime_Lib", GetType(String))
        dtHote.Columns.Add("Hote_Mode", GetType(String))
        dtHote.Columns.Add("Hote_Carte", GetType(String))
        dtHote.Columns.Add("TypeSuppression", GetType(Integer))

        If TraitementAnnule Then
            AnnulationSelectListeHote()
            Exit Sub
        End If

        grdHote.ProgressBar.Visible = True

        Dim Position As Decimal
        Dim typeSuppr As TypeSuppression
        Dim errMsg As String

        ' GetTypeSuppression is called once per host. Hosts for which it returns AUCUN are left
        ' out of the grid, and its error message is not used here.
        For Each rowTrait In dsHote.Tables(0).Rows
            typeSuppr = GetTypeSuppression(CInt(rowTrait("Hote_Id")), errMsg)
            If typeSuppr <> TypeSuppression.AUCUN Then
                rowHote = dtHote.NewRow
                rowHote("Hote_Id") = rowTrait("Hote_Id")
                rowHote("HoteInfos_Id") = rowTrait("HoteInfos_Id")
                rowHote("Hote_EleCom") = rowTrait("Hote_EleCom")
                rowHote("Hote_EleNom") = rowTrait("Hote_EleNom")
                rowHote("Hote_ElePre") = rowTrait("Hote_ElePre")
                rowHote("Division_Divcod") = rowTrait("Division_Divcod")
                rowHote("Regime_Lib") = rowTrait("Regime_Lib")
                rowHote("Hote_Mode") = rowTrait("Hote_Mode")
                rowHote("Hote_Carte") = rowTrait("Hote_Carte")
                rowHote("TypeSuppression") = typeSuppr
                dtHote.Rows.Add(rowHote)
            End If
            If TraitementAnnule Then
                AnnulationSelectListeHote()
                Exit Sub
            End If
            ' Each host adds 100 / total to the progress. With 8 hosts, after 3 the value is 37.5:
            ' the label shows "37.5%" and the bar gets CType(37.5, Integer) = 38. With no hosts
            ' the loop body never runs, so there is no division by zero.
            Position = Position + 100 / dsHote.Tables(0).Rows.Count
            grdHote.ProgressBar.Position = CType(Position, Integer)
            grdHote.ProgressBar.LabelMessage = Position.ToString("0.0") & "%"
        Next

        grdHote.ProgressBar.Visible = False

        ' Binding and column setup happen between BeginUpdate and EndUpdate, so the grid is
        ' redrawn once, after ModifGridHote.
        grdHote.BeginUpdate()
        grdHote.DataSource = dtHote
        grdHote.DataBind()

        ModifGridHote()

        grdHote.EndUpdate()
        StopTraitement()
    End Sub

    ''' <summary>
    ''' Runs after every bind. ClearUnbound removes the Select column added by a previous load
    ''' before it is added again.
    ''' </summary>
    Private Sub ModifGridHote()
        Dim band As UltraGridBand
        Dim col As UltraGridColumn
        Dim valeurs As Infragistics.Win.ValueList

        band = grdHote.Bands(0)
        band.Columns.ClearUnbound()

        For Each col In band.Columns
            ' Header captions come from rmLibelle under the form's Name, a dot and the lower-cased
            ' column key. For example, the Hote_EleNom column uses "<Name>.hote_elenom".
            col.Header.Caption = rmLibelle.GetString(Me.Name & "." & col.Key.ToLower)
        Next

        ' Select is unbound, so its ticks are not part of dtHote and are lost on each reload.
        ' DeleteHote reads only this cell to decide which rows to process.
        band.Columns.Add("Select", "")
        band.Columns("Select").DataType = GetType(Boolean)
        band.Columns("Select").Header.VisiblePosition = 1

        grdHote.ColonneSelect = "Select"

        band.Columns("Hote_Id").Hidden = True
        band.Columns("HoteInfos_Id").Hidden = True
        band.Columns("Hote_Elecom").Hidden = True
        ' Ids and the deletion type stay in hidden cells because DeleteHote needs them per row.
        band.Columns("TypeSuppression").Hidden = True

        ' Hote_Mode keeps its stored value and is shown through the ListeMode value list as a
        ' drop-down.
        valeurs = Liste.ListeMode()
        band.Columns("Hote_Mode").ValueList = valeurs
        band.Columns("Hote_Mode").Style = ColumnStyle.DropDownList
        band.Columns("Hote_Mode").ButtonDisplayStyle = ButtonDisplayStyle.OnCellActivate

        band.Columns("Select").MinWidth = 30
        band.Columns("Select").MaxWidth = 30

        grdHote.RowSelectors = Infragistics.Win.DefaultableBoolean.False

        grdHote.ColToSearch = "Hote_EleNom"
        grdHote.SetSelectColonne("Select")

        grdHote.Pyjama()

        grdHote.UpdateData()
    End Sub

    Private Sub AnnulationSelectListeHote()
        InitGrid()
        grdHote.ProgressBar.Visible = False
    End Sub
#End Region

#Region " Delete "
    ''' <summary>
    ''' Each selected row is handled by its hidden TypeSuppression value: COMPLETE removes the
    ''' host's rows, and PARTIELLE marks the host as deleted and empties its division and card
    ''' fields. Any failed step shows the database error and jumps to fin, which skips the remaining
    ''' rows, the commit, the report and the grid reset.
    ''' </summary>
    Private Sub DeleteHote()
        Dim select_ As String
        Dim update As String
        Dim frmRapport As VELRELIA.Forms.frmRapport

        Cursor.Current = Curseur(Curseurs.Attente)

        If Not Variables.BDD.Open() Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo fin
        End If

        ' Every statement below passes False as its last argument and runs inside this one
        ' transaction, which is committed only after all ticked rows are done.
        If Not Variables.BDD.BeginTransaction(False) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo fin
        End If

        ' The report is emptied first, so it lists only this run: one "supprimé" or "archivé" line
        ' per processed host.
        Variables.Rapport.Clear()

        Dim row As UltraGridRow
        Dim hote As String
        Dim delete As String
        Dim dsHote As DataSet
        Dim rowHote As DataRow

        For Each row In grdHote.Rows
            If CBool(row.Cells("Select").Value) Then
                hote = row.Cells("Hote_EleNom").Text & " " & row.Cells("Hote_ElePre").Text
                ' When the UseBiometrie parameter is true, the host's card number is set to 0
                ' through Biometrie before either kind of deletion. A failure there aborts the run
                ' with the database error message.
                If CBool(Variables.ListParametre("UseBiometrie").Parametre_Valeur) Then
                    If Not Biometrie.MajNumeroCarte(CInt(row.Cells("Hote_Id").Value), 0) Then
                        MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        GoTo fin
                    End If
                End If

                Select Case CType(row.Cells("TypeSuppression").Value, TypeSuppression)
                    Case TypeSuppression.COMPLETE
                        ' Rows keyed on Hote_Id in TSF_HoteProfil and TSF_HoteMemo are deleted
                        ' before the TSF_Hote row.
                        delete = "DELETE "
                        delete &= "FROM TSF_HoteProfil "
                        delete &= "WHERE Hote_Id = " & row.Cells("Hote_Id").Value & " "

                        If Not Variables.BDD.ExecuteDelete(delete, False) Then
                            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            GoTo fin
                        End If

                        delete = "DELETE "
                        delete &= "FROM TSF_HoteMemo "
                        delete &= "WHERE Hote_Id = " & row.Cells("Hote_Id").Value & " "

                        If Not Variables.BDD.ExecuteDelete(delete, False) Then
                            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            GoTo fin
                        End If

                        delete = "DELETE "
                        delete &= "FROM TSF_Hote "
                        delete &= "WHERE Hote_Id = " & row.Cells("Hote_Id").Value & " "

                        If Not Variables.BDD.ExecuteDelete(delete, False) Then
                            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            GoTo fin
                        End If

                        ' TSF_HoteInfos is matched on the HoteInfos_Id copied into the grid, not
                        ' on Hote_Id.
                        delete = "DELETE "
                        delete &= "FROM TSF_HoteInfos "
                        delete &= "WHERE HoteInfos_Id = " & row.Cells("HoteInfos_Id").Value & " "

                        If Not Variables.BDD.ExecuteDelete(delete, False) Then
                            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            GoTo fin
                        End If

                        Variables.Rapport.Add(hote & " supprimé")

                        Evenement.SetEvenSoft(Acte.Service_Suppression, "Suppression totale de la fiche " & hote)

                    ' A partial deletion keeps the TSF_Hote row, so the host is only archived.
                    Case TypeSuppression.PARTIELLE
                        'On a besoin de définir quelques valeurs avant de pouvoir vider la fiche
                        'On va donc les rechercher.

                        dsHote = New DataSet
                        ' The division code and both cards are read before the UPDATE because it
                        ' overwrites them. The values read here are logged as events afterwards.
                        select_ = "  SELECT Division_Divcod, Hote_Carte, Hote_Carte2 "
                        select_ &= " FROM TSF_Hote "
                        select_ &= "   LEFT JOIN TSF_Division USING (Division_Id) "
                        select_ &= " WHERE Hote_Id = " & row.Cells("Hote_Id").Value & " "

                        If Not Variables.BDD.ExecuteSelect(select_, "InfosAvantVidage", dsHote, False) Then
                            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            GoTo fin
                        End If

                        ' Hote_Supprime = True is the flag SelectListeHote filters on, so an
                        ' archived host no longer appears in the list.
                        update = " UPDATE TSF_Hote "
                        update &= " SET "
                        update &= "	 Hote_Supprime = True, "
                        update &= "	 Division_Id = Null, "
                        update &= "	 Hote_Carte = 0, "
                        update &= "	 Hote_Carte_Codee = 0, "
                        update &= "	 Hote_Carte2 = '' "
                        update &= " WHERE Hote_Id = " & row.Cells("Hote_Id").Value & " "

                        If Not Variables.BDD.ExecuteUpdate(update, False) Then
                            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            GoTo fin
                        End If

                        Evenement.SetEvenFiche(CLng(row.Cells("Hote_Id").Value), Acte.Service_Suppression, "Suppression de l'hôte")
                        Evenement.SetEvenSoft(Acte.Service_Suppression, "Suppression partielle de la fiche " & hote)

                        ' The previous values are logged only if exactly one row was read. A value
                        ' is logged only if it is not null, with the card only when greater than 0
                        ' and the division code and second card only when non-blank after
                        ' trimming.
                        If dsHote.Tables("InfosAvantVidage").Rows.Count = 1 Then
                            rowHote = dsHote.Tables("InfosAvantVidage").Rows(0)
                            If Not IsDBNull(rowHote("Hote_Carte")) Then
                                If rowHote("Hote_Carte") > 0 Then
                                    Evenement.SetEvenFiche(CLng(row.Cells("Hote_Id").Value), Acte.Annexe_Suppr_Carte, rmMessage.GetString("even_valeur_avant_suppression") & rowHote("Hote_Carte"))
                                End If
                            End If
                            If Not IsDBNull(rowHote("Division_Divcod")) Then
                                If rowHote("Division_Divcod").ToString.Trim.Length > 0 Then
                                    Evenement.SetEvenFiche(CLng(row.Cells("Hote_Id").Value), Acte.Annexe_Suppr_Division, rmMessage.GetString("even_valeur_avant_suppression") & rowHote("Division_Divcod"))
                                End If
                            End If
                            If Not IsDBNull(rowHote("Hote_Carte2")) Then
                                If rowHote("Hote_Carte2").ToString.Trim.Length > 0 Then
                                    Evenement.SetEvenFiche(CLng(row.Cells("Hote_Id").Value), Acte.Annexe_Annul_Carte, rmMessage.GetString("even_valeur_avant_suppression") & rowHote("Hote_Carte2"))
                                End If
                            End If
                        End If

                        Variables.Rapport.Add(hote & " archivé")
                End Select
            End If
        Next

        ' The connection is closed only after a successful commit. The report and grid reset come
        ' last, so they appear only when both succeed.
        If Not Variables.BDD.CommitTransaction(False) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo fin
        End If

        If Not Variables.BDD.Close() Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo fin
        End If

        frmRapport = New VELRELIA.Forms.frmRapport
        frmRapport.AfficheRapport(Variables.Rapport)
        InitGrid()
' Every path, successful or not, ends here to put back the normal cursor.
fin:
        Cursor.Current = Curseur(Curseurs.Normal)
    End Sub
#End Region

#Region " Initialisation "

    ''' <summary>
    ''' Hides the form while setting up the access buttons under the Suppression_multiple right, the
    ''' establishment combo and the filter file path (FilterDir plus the SuppressionHote file name).
    ''' It is then shown and given focus.
    ''' </summary>
    Public Overrides Sub ChargeFeuille()
        Me.Visible = False

        BoutonsSuppression.AccesBoutons(VELRELIA.Global.Droit.Suppression_multiple)
        cboEtab.Init()
        filterHote.Fichier = Variables.FilterDir & "\" & [Global].Filtre.SuppressionHote

        Me.Visible = True
        Me.Focus()
    End Sub
#End Region
#End Region

End Class
