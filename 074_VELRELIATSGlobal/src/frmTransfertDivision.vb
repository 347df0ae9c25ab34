' Moves selected hosts from a source establishment into a chosen division of a destination
' establishment. Picking a source establishment reloads the host grid for it, and picking a
' destination reloads the division grid. Apply checks that a host and a division are selected,
' then runs IsTransfertPossible. Only if that returns True does Transfert run the UPDATE, show a
' report and reload the hosts. The host selection, grdHote.Valeur, is inserted as-is into the SQL
' IN (...) lists of both the checks and the update.
Imports Infragistics.Win.UltraWinGrid
Imports VELRELIA.Affichage.Affichage
Imports VELRELIA.Affichage.Affichage.Curseurs
Imports VELRELIA.Global.Variables
Imports VELRELIA.Global.Enumerations

Public Class frmTransfertDivision
    Inherits VELRELIA.Forms.FormTS


    ''' <summary>
    ''' Déclaration des variables qui pointent sur les fichiers de ressources
    ''' </summary>
    ''' <remarks></remarks>
    Private rmLibelle As System.Resources.ResourceManager = New System.Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSGlobal", GetType(VELRELIA.Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Supplies the message box texts, looked up by the form name followed by a suffix such as
    ''' ".MsgBoxSelectHote".
    ''' </summary>
    Private rmMessage As System.Resources.ResourceManager = New System.Resources.ResourceManager("VELRELIA.Ressources.Message_TSGlobal", GetType(VELRELIA.Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Read only in Transfert, for the "TransfertDivisionOk" template whose [NBHOTES] and
    ''' [DIVISION] placeholders are filled after a successful update.
    ''' </summary>
    Private rmErreur As System.Resources.ResourceManager = New System.Resources.ResourceManager("VELRELIA.Ressources.Rapport", GetType(VELRELIA.Ressources.Ressources).Assembly)

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub cboEtabSource_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboEtabSource.RowSelected
        ' The guard skips the reload when the event fires with no selected row, because
        ' cboEtabSource.Value is inserted into the host query.
        If Not cboEtabSource.SelectedRow Is Nothing Then
            SelectListeHote()
        End If
    End Sub

    Private Sub cboEtabDestination_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboEtabDestination.RowSelected
        ' Same guard as the source combo; the destination value is inserted into the division
        ' query.
        If Not cboEtabDestination.SelectedRow Is Nothing Then
            SelectListeDivision()
        End If
    End Sub

    Private Sub cmdAppliquer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAppliquer.Click
        ' Checks run in order: host first, then division. An empty Valeur means no host is chosen.
        ' Only the first selected division row is used later by Transfert.
        If grdHote.Valeur = "" Then
            MessageBox.Show(rmMessage.GetObject(Me.Name & ".MsgBoxSelectHote"), Application.ProductName, MessageBoxButtons.OK)
        ElseIf grdDivision.Selected.Rows.Count = 0 Then
            MessageBox.Show(rmMessage.GetObject(Me.Name & ".MsgBoxSelectDivision"), Application.ProductName, MessageBoxButtons.OK)
        Else
            If IsTransfertPossible() Then
                Transfert()
            End If
        End If
    End Sub

#Region " Procedures "

    Private Sub SelectListeHote()

        System.Windows.Forms.Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(Sablier)

        Dim ChaineSQL As String

        ' LEFT JOIN keeps hosts that have no division; they are listed with an empty division
        ' code. Deleted hosts and receptionist-type hosts are always excluded.
        ChaineSQL = "SELECT TSF_Hote.Hote_Id, TSF_Hote.Hote_Elenom, TSF_Hote.Hote_Elepre, " & _
                    vbTab & "TSF_Division.Division_Divcod " & _
                    "FROM TSF_Hote " & _
                    vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id " & _
                    "WHERE TSF_Hote.Hote_Supprime = False " & _
                    vbTab & "AND TSF_Hote.Hote_Elecom <> " & CInt(VELRELIA.Global.TypeHote.Receptionnaire) & " "
        ' Trainee-type hosts are also excluded unless the "UseStagiaire" parameter converts to
        ' True.
        If CBool(ListParametre("UseStagiaire").Parametre_Valeur) = False Then
            ChaineSQL &= vbTab & "AND TSF_Hote.Hote_Elecom <> " & CInt(VELRELIA.Global.TypeHote.Stagiaire) & " "
        End If
        ChaineSQL &= vbTab & "AND TSF_Hote.Etab_Id = " & cboEtabSource.Value & " "
        ChaineSQL &= "ORDER BY Hote_Elenom, Hote_Elepre "

        grdHote.Charger(ChaineSQL, Me.Name, rmLibelle)
        ' Resetting the selection after every reload means Apply cannot act on ids left over from
        ' a previously loaded establishment.
        grdHote.Valeur = ""

        System.Windows.Forms.Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(Standard)

    End Sub

    Private Sub SelectListeDivision()

        System.Windows.Forms.Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(Sablier)

        Dim ChaineSQL As String

        ChaineSQL = "SELECT TSF_Division.Division_Id, TSF_Division.Division_DivCod, TSF_Division.Division_Lib, " & _
                    vbTab & "TSF_Niveau.Niveau_Lib " & _
                    "FROM TSF_Division " & _
                    vbTab & "INNER JOIN TSF_Niveau ON TSF_Division.Niveau_Id = TSF_Niveau.Niveau_Id "
        ChaineSQL &= "WHERE TSF_Division.Etab_Id = " & cboEtabDestination.Value & " "
        ChaineSQL &= "ORDER BY TSF_Division.Division_DivCod "

        ' BeginUpdate/EndUpdate wraps both the fill and the column formatting, so the grid is
        ' redrawn once with its final layout.
        grdDivision.BeginUpdate()

        grdDivision.RempliGrid(ChaineSQL, True, False, False, False)
        ' Must run after RempliGrid, because the columns it formats come from the query's result
        ' set.
        ModifGridDivision()

        grdDivision.EndUpdate()

        System.Windows.Forms.Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(Standard)

    End Sub

    Private Sub ModifGridDivision()

        Dim iIndex As Integer

        'Intitulés de colonnes
        For iIndex = 0 To grdDivision.Bands(0).Columns.Count - 1
            ' Each caption is looked up as form name + "." + column key, for example
            ' "frmTransfertDivision.Division_Lib" for the label column.
            grdDivision.Bands(0).Columns(iIndex).Header.Caption = rmLibelle.GetObject(Me.Name & "." & grdDivision.Bands(0).Columns(iIndex).Key)
        Next

        ' Division_Id is hidden but kept in the grid, because Transfert reads it from the selected
        ' row.
        grdDivision.Bands(0).Columns("Division_Id").Hidden = True
        grdDivision.Bands(0).Columns("Division_DivCod").Width = 70
        grdDivision.Bands(0).Columns("Niveau_Lib").Width = 84
        grdDivision.Bands(0).Columns("Division_Lib").Width = 104

    End Sub

    Private Function IsTransfertPossible() As Boolean

        Dim bReturn As Boolean = True
        Dim dsResultat As DataSet
        Dim strChaineSql As String
        Dim strMessage As String = ""
        Dim strHote As String

        strHote = grdHote.Valeur

        ' Within the same establishment no query is run and the function returns True. The three
        ' history checks apply only to a move between establishments.
        If cboEtabSource.Value <> cboEtabDestination.Value Then

            ' One DataSet gathers three named tables (Journal, Creance, DiskTG), which are
            ' examined together after all queries succeed.
            dsResultat = New DataSet

            'Vérifie que les hotes n'ont pas de mouvement dans le journal
            strChaineSql = "  SELECT DISTINCT TSF_Hote.Hote_Id, (Hote_Elenom || ' ' || Hote_Elepre) As NomPrenom "
            strChaineSql &= " FROM TSC_Journal "
            strChaineSql &= "   INNER JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
            strChaineSql &= " WHERE TSF_Hote.Hote_Id IN (" & strHote & ") "

            ' If any query fails, the database error is shown and False is returned at once,
            ' without the summary message below.
            If Not BDD.ExecuteSelect(strChaineSql, "Journal", dsResultat) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            'Vérifie que les hotes n'ont pas de créance sur l'établissement actuel
            strChaineSql = "  SELECT DISTINCT TSF_Hote.Hote_Id, (Hote_Elenom || ' ' || Hote_Elepre) As NomPrenom "
            strChaineSql &= " FROM ELRETRA_Creance "
            strChaineSql &= "   INNER JOIN TSF_Hote ON ELRETRA_Creance.Hote_Id = TSF_Hote.Hote_Id "
            strChaineSql &= " WHERE TSF_Hote.Hote_Id IN (" & strHote & ") "

            If Not BDD.ExecuteSelect(strChaineSql, "Creance", dsResultat) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            'Vérifie que les hotes n'ont pas de mouvement dans la table des mouvements en attente de transfert
            strChaineSql = "  SELECT DISTINCT TSF_Hote.Hote_Id, (Hote_Elenom || ' ' || Hote_Elepre) As NomPrenom "
            strChaineSql &= " FROM TSC_DiskTG "
            strChaineSql &= "   INNER JOIN TSF_Hote ON TSC_DiskTG.Hote_Id = TSF_Hote.Hote_Id "
            strChaineSql &= " WHERE TSF_Hote.Hote_Id IN (" & strHote & ") "

            If Not BDD.ExecuteSelect(strChaineSql, "DiskTG", dsResultat) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            ' Header of the refusal message. It is shown only if at least one table below has
            ' rows.
            strMessage = "Tranfert impossible d'un établissement à un autre." & vbNewLine
            If dsResultat.Tables("Journal").Rows.Count > 0 Then
                bReturn = False
                ' A single offending host is named; several give a count instead. For example, 3
                ' hosts with journal entries produce " - 3 personnes ont déjà eu des mouvements
                ' d'argent." Each table adds at most one line.
                If dsResultat.Tables("Journal").Rows.Count = 1 Then
                    strMessage &= vbNewLine & " - " & dsResultat.Tables("Journal").Rows(0).Item("NomPrenom") & " a déjà eu des mouvements d'argent."
                Else
                    strMessage &= vbNewLine & " - " & dsResultat.Tables("Journal").Rows.Count & " personnes ont déjà eu des mouvements d'argent."
                End If
            End If

            If dsResultat.Tables("Creance").Rows.Count > 0 Then
                bReturn = False
                If dsResultat.Tables("Creance").Rows.Count = 1 Then
                    strMessage &= vbNewLine & " - " & dsResultat.Tables("Creance").Rows(0).Item("NomPrenom") & " a déjà des créances dans son établissement actuel."
                Else
                    strMessage &= vbNewLine & " - " & dsResultat.Tables("Creance").Rows.Count & " personnes ont déjà des créances dans leur établissement actuel."
                End If
            End If

            If dsResultat.Tables("DiskTG").Rows.Count > 0 Then
                bReturn = False
                If dsResultat.Tables("DiskTG").Rows.Count = 1 Then
                    strMessage &= vbNewLine & " - " & dsResultat.Tables("DiskTG").Rows(0).Item("NomPrenom") & " a déjà des mouvements d'argent en attente de validation (""Fichier Trésor"")."
                Else
                    strMessage &= vbNewLine & " - " & dsResultat.Tables("DiskTG").Rows.Count & " personnes ont des mouvements d'argent en attente de validation (""Fichier Trésor"")."
                End If
            End If
        End If

        If Not bReturn Then
            MessageBox.Show(strMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        Return bReturn

    End Function

    Private Sub Transfert()

        System.Windows.Forms.Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(Sablier)

        Dim ChaineSQL As String
        Dim frmReport As VELRELIA.Forms.frmRapport

        ' Clearing first means the report shows only this transfer's outcome.
        Rapport.Clear()

        ChaineSQL = "UPDATE TSF_Hote "
        ChaineSQL &= "SET "
        ' Both the establishment and the division are set in one statement for every selected host
        ' id.
        ChaineSQL &= vbTab & "Etab_Id = " & cboEtabDestination.Value & ", "
        ChaineSQL &= vbTab & "Division_Id = " & grdDivision.Selected.Rows(0).Cells("Division_Id").Value & " "
        ChaineSQL &= "WHERE Hote_Id IN(" & grdHote.Valeur & ") "

        ' On failure nothing is reloaded and no report is shown; the grids keep their current
        ' selection.
        If Not BDD.ExecuteUpdate(ChaineSQL) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' Built before SelectListeHote runs, since that reload clears grdHote.Valeur. For
            ' example, 4 selected hosts moved to code "6A" fill [NBHOTES] with 4 and [DIVISION]
            ' with 6A.
            Rapport.Add(rmErreur.GetString("TransfertDivisionOk").Replace("[NBHOTES]", grdHote.NbSelect.ToString).Replace("[DIVISION]", grdDivision.Selected.Rows(0).Cells("Division_Divcod").Text))
            ' Reloads the source establishment's list. Hosts moved to another establishment no
            ' longer match its Etab_Id filter and drop out.
            SelectListeHote()
            frmReport = New VELRELIA.Forms.frmRapport
            frmReport.AfficheRapport(CType(Rapport, ArrayList))
        End If

        System.Windows.Forms.Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(Standard)

    End Sub

#End Region

    Public Overrides Sub ChargeFeuille()
        ' The form stays hidden while both establishment combos are initialized, then is shown and
        ' given focus.
        Me.Visible = False


        cboEtabSource.Init()
        cboEtabDestination.Init()

        Me.Visible = True
        Me.Focus()
    End Sub
End Class
