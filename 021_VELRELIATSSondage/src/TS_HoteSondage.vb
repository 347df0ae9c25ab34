' Shows the surveys assigned to one host whose run overlaps a chosen date range, and lets the user
' pick or clear the host's answer on surveys that have not ended and are not anonymous.
' ChargeSondage applies access rights and loads the grid through SelectListeReponse, which
' ModifGridReponse then shapes by giving each row its own answer list from ListReponse. Changing
' the date range reloads the grid. Modifier switches the grid to edit mode, Valider saves changed
' rows through UpdateReponse in one transaction and then reloads, and Annuler discards edits by
' reloading. Hote_Id must be set before loading, because every query filters on it.
Imports VELRELIA.Global
Imports VELRELIA.Affichage
Imports VELRELIA.Conversion
Imports VELRELIA.ControlsLook
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Public Class TS_HoteSondage
    ''' <summary>
    ''' Host key put into every SELECT and UPDATE; SelectListeReponse treats -1 as "no host" when
    ''' the date range changes.
    ''' </summary>
    Private _Hote_Id As Integer
    Public Property Hote_Id() As Integer
        Get
            Return _Hote_Id
        End Get
        Set(ByVal value As Integer)
            _Hote_Id = value
        End Set
    End Property

    Private _Hote_Fiche_Bloque As Boolean
    Public Property Hote_Fiche_Bloque() As Boolean
        Get
            Return _Hote_Fiche_Bloque
        End Get
        Set(ByVal value As Boolean)
            _Hote_Fiche_Bloque = value
        End Set
    End Property

    ''' <summary>
    ''' Supplies the grid column captions, looked up as "frmSondage." followed by the column key.
    ''' </summary>
    Private rmLibelle As New Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSSondage", GetType(Ressources.Ressources).Assembly)

    Public Event ModeSaisieChanged(ByVal Saisie As Boolean)


    Private Sub TS_HoteSondage_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not Me.DesignMode Then
            ' Default window is the last six months; skipped at design time so the designer does
            ' not run the period setup.
            dtSondageHisto.InitPeriode(TS_Periode.InitDate.Derniers6Mois)
        End If
    End Sub

#Region "Reponse"

    Private Sub dtSondageHisto_ValueChanged() Handles dtSondageHisto.ValueChanged
        If _Hote_Id <> -1 Then
            SelectListeReponse()
        End If
    End Sub

    'Autorisation saisie sur sondage non fini
    Private Sub grdReponse_BeforeCellActivate(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableCellEventArgs) Handles grdReponse.BeforeCellActivate
        ' Comparing against today's date without its time keeps a survey ending today editable,
        ' while one that ended yesterday, or any anonymous survey, cannot have its cells
        ' activated.
        If (e.Cell.Row.Cells("Sondage_DateFin").Value < CDate(Now.ToShortDateString) OrElse e.Cell.Row.Cells("Sondage_Anonyme").Value) Then
            e.Cancel = True
        End If
    End Sub

    Private Sub BoutonsReponse_ModifierClick() Handles BoutonsReponse.ModifierClick
        ' With no rows there is nothing to edit, so the button bar's Cancel flag is set instead of
        ' entering modification mode.
        If grdReponse.Rows.Count > 0 Then
            grdReponse.ModeEdit = ModeEdit.Modification
            ValideControlSondage(True)
            If Not grdReponse.ActiveRow Is Nothing Then
                grdReponse.CellFocus(grdReponse.ActiveRow.Index, "SondageReponse_Id")
            End If
        Else
            BoutonsReponse.Cancel = True
        End If
    End Sub

    Private Sub BoutonsReponse_ValiderClick() Handles BoutonsReponse.ValiderClick
        grdReponse.CollapseRow()
        UpdateReponse()
        grdReponse.ModeEdit = ModeEdit.Consultation
        ValideControlSondage(False)
    End Sub

    Private Sub BoutonsReponse_AnnulerClick() Handles BoutonsReponse.AnnulerClick
        grdReponse.ModeEdit = ModeEdit.Consultation
        ' Reloading from the database is what throws away the unsaved grid edits.
        SelectListeReponse()
        ValideControlSondage(False)
    End Sub

    Private Sub SelectListeReponse()
        Dim DS As New DataSet
        Dim requete As String

        Cursor.Current = Curseur(Curseurs.Attente)

        ' LEFT JOIN keeps surveys the host has not answered yet, with a null SondageReponse_Id.
        ' The date tests keep any survey overlapping the window: for a window of Jan 1 to Jun 30,
        ' a survey from Dec 15 to Jan 10 is kept and one ending Dec 31 is not.
        requete = "  SELECT SND_Sondage.Sondage_Id, Sondage_Anonyme, Sondage_Titre, Sondage_DateFin, SND_SondageHote.SondageReponse_Id, SondageHote_Date, Sondage_Question "
        requete += " FROM SND_SondageHote "
        requete += "   INNER JOIN SND_Sondage ON SND_Sondage.Sondage_Id = SND_SondageHote.Sondage_Id "
        requete += "   LEFT JOIN SND_SondageReponse ON SND_SondageReponse.SondageReponse_Id = SND_SondageHote.SondageReponse_Id "
        requete += " WHERE SND_SondageHote.Hote_Id = " & _Hote_Id & " "
        requete += "   AND SND_Sondage.Sondage_DateDebut <= " & ToDateBDD(dtSondageHisto.DateFin.ToShortDateString) & " "
        requete += "   AND SND_Sondage.Sondage_DateFin >= " & ToDateBDD(dtSondageHisto.DateDebut.ToShortDateString) & " "
        requete += " ORDER BY SND_Sondage.Sondage_DateFin DESC "

        If BDD.ExecuteSelect(requete, "Sondage", DS) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            grdReponse.BeginUpdate()
            grdReponse.DataSource = DS
            grdReponse.DataBind()

            ModifGridReponse()
            grdReponse.EndUpdate()

            ' The modify button is only offered when at least one survey was loaded.
            BoutonsReponse.Modification = (grdReponse.Rows.Count > 0)
        End If

        Cursor.Current = Curseur(Curseurs.Valide)
    End Sub

    Private Sub ModifGridReponse()
        Dim bndBandeau As UltraWinGrid.UltraGridBand
        Dim bndColumn As UltraWinGrid.UltraGridColumn
        Dim bndRow As UltraWinGrid.UltraGridRow

        bndBandeau = grdReponse.Bands(0)

        For Each bndColumn In bndBandeau.Columns
            bndColumn.Header.Caption = rmLibelle.GetString("frmSondage." & bndColumn.Key)
        Next

        bndBandeau.Columns("Sondage_Id").Hidden = True
        bndBandeau.Columns("Sondage_Anonyme").Hidden = True
        bndBandeau.Columns("Sondage_DateFin").Format = "dd/MM/yy"
        bndBandeau.Columns("SondageHote_Date").Format = "dd/MM/yy HH:mm"

        ' Each survey has its own answer set, so every row gets a separate dropdown list, costing
        ' one query per row.
        For Each bndRow In grdReponse.Rows
            bndRow.Cells("SondageReponse_Id").ValueList = ListReponse(bndRow.Cells("Sondage_Id").Value)
            bndRow.Cells("SondageReponse_Id").Style = ColumnStyle.DropDownList
        Next

        bndBandeau.Columns("Sondage_Titre").Width = 184
        bndBandeau.Columns("Sondage_DateFin").Width = 60
        bndBandeau.Columns("SondageReponse_Id").Width = 140
        bndBandeau.Columns("SondageHote_Date").Width = 90
        bndBandeau.Columns("Sondage_Question").Width = 300

        ' Of the visible columns only the answer column stays editable.
        bndBandeau.Columns("Sondage_Titre").CellActivation = Activation.NoEdit
        bndBandeau.Columns("Sondage_DateFin").CellActivation = Activation.NoEdit
        bndBandeau.Columns("SondageHote_Date").CellActivation = Activation.NoEdit
        bndBandeau.Columns("Sondage_Question").CellActivation = Activation.NoEdit

        grdReponse.AutoFitStyle = AutoFitStyle.ExtendLastColumn
        ' Pushes any pending cell value back into the bound DataSet.
        grdReponse.UpdateData()
    End Sub

    Private Sub UpdateReponse()
        Dim bdrUltraGridRow As UltraGridRow
        Dim requete As String

        Cursor.Current = Curseur(Curseurs.Attente)

        ' All row updates share one transaction, committed only after every changed row has been
        ' written.
        If Not BDD.Open() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf Not BDD.BeginTransaction() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            For Each bdrUltraGridRow In grdReponse.Rows
                ' Only rows the user actually changed produce an UPDATE.
                If bdrUltraGridRow.DataChanged = True Then
                    requete = " UPDATE SND_SondageHote SET "

                    ' Clearing the answer (the empty dropdown entry) also clears the answer date;
                    ' picking an answer stamps it with the current date and time.
                    If IsDBNull(bdrUltraGridRow.Cells("SondageReponse_Id").Value) = True Then
                        requete += " SondageReponse_Id = Null, "
                        requete += " SondageHote_Date = Null "
                    Else
                        requete += " SondageReponse_Id = " & bdrUltraGridRow.Cells("SondageReponse_Id").Value & ", "
                        requete += " SondageHote_Date = " & ToDateBDD(Now) & " "
                    End If

                    ' A host/survey pair identifies exactly one SND_SondageHote row.
                    requete += " WHERE Hote_Id = " & _Hote_Id
                    requete += "   AND Sondage_Id = " & bdrUltraGridRow.Cells("Sondage_Id").Value

                    ' Returns at the first failed update, so later rows are not sent and the
                    ' commit below is not reached.
                    If BDD.ExecuteUpdate(requete, False) = False Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Cursor.Current = Curseur(Curseurs.Valide)
                        Exit Sub
                    End If
                End If
            Next

            If BDD.CommitTransaction() = False Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ElseIf BDD.Close() = False Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                ' Reloading after commit and close shows the stored values and clears the rows'
                ' changed state.
                SelectListeReponse()
            End If
        End If

        Cursor.Current = Curseur(Curseurs.Valide)
    End Sub

    Public Function ListReponse(ByVal Sondage_Id As Integer) As Infragistics.Win.ValueList
        Dim ValueListReponse As New Infragistics.Win.ValueList
        Dim requete As String


        Cursor.Current = Curseur(Curseurs.Attente)
        ' For an anonymous survey every label is replaced by the same placeholder text. The UNION
        ' ALL adds a null entry with an empty label so the dropdown can clear an answer.
        requete = "  SELECT SondageReponse_Id, Case Sondage_Anonyme WHEN True THEN '*** ANONYME ***' ELSE SondageReponse_Lib END AS SondageReponse_Lib "
        requete += " FROM SND_SondageReponse "
        requete += "   INNER JOIN SND_Sondage ON SND_Sondage.Sondage_Id = SND_SondageReponse.Sondage_Id "
        requete += " WHERE SND_Sondage.Sondage_Id = " & Sondage_Id
        requete += " UNION ALL "
        requete += " SELECT Null AS SondageReponse_Id, '' AS SondageReponse_Lib "

        ValueListReponse = VELRELIA.Global.Controls.RempliValueList(requete, "SondageReponse_Id", "SondageReponse_Lib")
        Cursor.Current = Curseur(Curseurs.Valide)

        Return ValueListReponse
    End Function
#End Region

    Public Sub ChargeSondage()
        ' The grid is hidden only when the consultation right gives no access at all.
        grdReponse.Visible = Not Autorisation.TypeAcces(Droit.ConsultationQuestionnaireSondage, True) = TypeAcces.Aucun
        BoutonsReponse.AccesBoutons(Droit.SaisieReponseSondage)

        SelectListeReponse()
        ' Loading always ends in consultation state, whatever state the buttons were in before.
        ValideControlSondage(False)
    End Sub

End Class
