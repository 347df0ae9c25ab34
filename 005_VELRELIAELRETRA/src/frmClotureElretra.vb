' Lists the ELRETRA periods for the establishment chosen in cboEtab, each joined to its
' ELRETRA_Cloture row when one exists, and lets the user close or reopen the selected period with
' one button whose caption follows that row. Closing first blocks the receivables through
' ELRETRA.GererBlocageCreances and checks IsPeriodeCloturable. It then asks for confirmation and
' runs CloturerPeriode through StartTraitement, which writes the closure row and an event inside
' one transaction. The worker reports back through the shared bClotureOk flag and reads
' _PeriodeId, so _PeriodeId must be set before StartTraitement and bClotureOk read only after it
' returns. Reopening deletes the row through DeleteCloture, and every change ends with
' SelectListePeriode reloading the grid.
Option Strict Off
Option Explicit On

Imports VELRELIA.Ressources
Imports VELRELIA.ControlsLook
Imports VELRELIA.DataClass
Imports VELRELIA.Affichage
Imports VELRELIA.Global
Imports VELRELIA.Forms
Imports VELRELIA.Environnement
Imports VELRELIA.Conversion
Imports VELRELIA.Message
Imports VELRELIA.Validation

Public Class frmClotureElretra
    Inherits VELRELIA.Forms.FormTS


    ''' <summary>
    ''' Message keys are prefixed with the form name, for example "frmClotureElretra.MsgBoxCloture1".
    ''' </summary>
    Private rmMessage As New System.Resources.ResourceManager("VELRELIA.Ressources.Message_ELRETRA", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private rmLibelle As New System.Resources.ResourceManager("VELRELIA.Ressources.Libelle_ELRETRA", GetType(VELRELIA.Ressources.Ressources).Assembly)

    '--> Variable indiquant si la clotures est reussie
    Private bClotureOk As Boolean = False

    ''' <summary>
    ''' Period being closed, copied from the selected row by cmdCloturer_Click before the worker
    ''' starts and read by CloturerPeriode for both its SELECT and its INSERT; it stays -1 until the
    ''' first closure attempt.
    ''' </summary>
    Private _PeriodeId As Integer = -1

    '*****************************************************************************
    '* Evènement sur le chargement de la feuille
    '*
    '*****************************************************************************
    Private Sub frmCloture_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Fills the grid as soon as the form loads, using whatever value cboEtab holds at that
        ' moment.
        SelectListePeriode()
    End Sub

    '*****************************************************************************
    '* Evènement sur la sélection au niveau du combo Etablissement
    '*
    '*****************************************************************************
    Private Sub cboEtab_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboEtab.RowSelected
        ' A RowSelected event with no row leaves the grid as it was instead of querying with an
        ' empty establishment.
        If cboEtab.SelectedRow Is Nothing Then Exit Sub
        SelectListePeriode()
    End Sub

    '*****************************************************************************
    '* Evènement sur change de ligne sélectionnée dans le grid
    '*
    '*****************************************************************************
    Private Sub grdPeriode_AfterSelectChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.AfterSelectChangeEventArgs) Handles grdPeriode.AfterSelectChange

        ' With no row selected the caption keeps its previous text; the test below is the same one
        ' cmdCloturer_Click uses to choose between closing and reopening.
        If grdPeriode.Selected.Rows.Count > 0 Then
            If grdPeriode.Selected.Rows(0).Cells("Cloture_Date").Text.Length = 0 Then
                cmdCloturer.Text = "Clôturer"
            Else
                cmdCloturer.Text = "Déclôturer"
            End If
        End If

    End Sub

    '*****************************************************************************
    '* Evènement sur le clic du bouton de clôture
    '*
    '*****************************************************************************
    Private Sub cmdCloturer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCloturer.Click
        If grdPeriode.Selected.Rows.Count > 0 Then
            ' An empty Cloture_Date text means no ELRETRA_Cloture row exists for this establishment,
            ' so the button closes the period. Otherwise it reopens it.
            If grdPeriode.Selected.Rows(0).Cells("Cloture_Date").Text.Length = 0 Then

                '--> Verification du blocage des créances
                '
                _PeriodeId = CType(grdPeriode.Selected.Rows(0).Cells("Periode_Id").Value, Integer)
                Dim i_Verrou As Integer = -1
                ' A return of -1 means the receivables could not be blocked, and the click then
                ' ends with no message from this method. Any other value must be handed back to
                ' DebloquerCreance on every path below, which both branches of the
                ' IsPeriodeCloturable test do.
                i_Verrou = VELRELIA.Global.ELRETRA.GererBlocageCreances(_PeriodeId, cboEtab.Value, "Cloture de période en cours", True)
                If i_Verrou <> -1 Then

                    '--> Verification de la cloturabilite de la periode
                    '
                    If IsPeriodeCloturable(cboEtab.Value, _PeriodeId) Then

                        '--> Message de cloture
                        '
                        Dim PromptMsgBox As String
                        ' The prompt is three resource messages: the first is followed by the
                        ' period label from the grid, for example "A : P ?" where A is the year
                        ' label and P the period label, and a blank line separates the second from
                        ' the third.
                        PromptMsgBox = rmMessage.GetString(Me.Name & ".MsgBoxCloture1") & " " & grdPeriode.Selected.Rows(0).Cells("Periode_Lib").Value & " ?" & vbNewLine
                        PromptMsgBox &= rmMessage.GetString(Me.Name & ".MsgBoxCloture2") & vbNewLine & vbNewLine
                        PromptMsgBox &= rmMessage.GetString(Me.Name & ".MsgBoxCloture3")
                        If msgBox.Show(PromptMsgBox, Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

                            ' Reset before the worker starts, so a success left over from an
                            ' earlier closure cannot be reported for this one.
                            Me.bClotureOk = False
                            '--> Traitement avec Thread
                            '
                            StartTraitement(New Threading.ThreadStart(AddressOf CloturerPeriode), Variables.fMain.ProgressBar)
                            ' bClotureOk is read right after StartTraitement, so this code relies
                            ' on it returning only once CloturerPeriode has finished; a cancelled
                            ' treatment shows no result and does not refresh the grid.
                            If TraitementAnnule = False Then

                                '--> Affichage de la réussite ou non de la cloture
                                '
                                If bClotureOk = True Then
                                    msgBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxClotureOk"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Else
                                    msgBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxClotureKo"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                                End If
                                '--> Mise à jour du grid
                                '
                                SelectListePeriode()
                            End If
                        End If

                        '--> Déblocage des créances
                        VELRELIA.Global.ELRETRA.DebloquerCreance(i_Verrou, True)
                    Else
                        '--> Déblocage des créances
                        VELRELIA.Global.ELRETRA.DebloquerCreance(i_Verrou, True)
                        '--> Erreur non cloturable
                        '
                        msgBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxClotureImpossible"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If
            Else
                '--> Confirmation de la suppression de cloture
                '
                If msgBox.Show(rmMessage.GetObject(Me.Name & ".MsgBoxSupprCloture"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    ' Reopening takes no receivable block and needs only the confirmation above.
                    ' The grid is refreshed whatever DeleteCloture returns, since DeleteCloture
                    ' shows its own error message.
                    DeleteCloture(cboEtab.Value, grdPeriode.Selected.Rows(0).Cells("Periode_Id").Value)
                    '--> Mise à jour du grid
                    '
                    SelectListePeriode()
                End If
            End If
        Else
            ' Reached when the button is clicked with no period selected in the grid.
            msgBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectCloture"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    '*****************************************************************************
    '* Remplissage du Grid Période PC
    '*
    '*****************************************************************************
    Private Sub SelectListePeriode()
        Dim req As String


        ' Builds the label as year label, " : ", then period label, using the || concatenation
        ' operator of the database.
        req = "  SELECT TSC_Periode.Periode_Id, (AnneeCivile_Lib || ' : ' || TSC_Periode.Periode_Lib) As Periode_Lib, Cloture_Date, Cloture_User "
        req &= " FROM TSC_Periode "
        req &= "	  INNER JOIN TSC_AnneeCivile ON TSC_Periode.AnneeCivile_Id = TSC_AnneeCivile.AnneeCivile_Id "
        ' The establishment sits in the LEFT JOIN condition rather than in WHERE, so every period
        ' of the application is listed. A period closed only for another establishment comes back
        ' with a null Cloture_Date and therefore shows as open here.
        req &= "   LEFT JOIN ELRETRA_Cloture ON (ELRETRA_Cloture.Periode_Id = TSC_Periode.Periode_Id AND ELRETRA_Cloture.Etab_Id = " & cboEtab.Value & ") "
        req &= " WHERE TSC_Periode.Appli_Id = " & TS_Appli_Id.ELRETRA
        ' Newest periods come first, ordered by their start date.
        req &= " ORDER BY Periode_Debut DESC "
        ' Painting is suspended while the data and the column layout change, and EndUpdate redraws
        ' once at the end.
        grdPeriode.BeginUpdate()
        grdPeriode.RempliGrid(req, True, False, False, False)
        'Paramétrage de la grille
        ModifGridPeriode()
        grdPeriode.EndUpdate()
        ' Restores the default cursor after the reload.
        Windows.Forms.Cursor.Current = Curseur(Curseurs.Defaut)

    End Sub

    '*****************************************************************************
    '* Modification de l'affichage du grille des périodes
    '*
    '*****************************************************************************
    Private Sub ModifGridPeriode()
        'Traduction des entetes colonnes
        Dim UC As Infragistics.Win.UltraWinGrid.UltraGridColumn
        ' Every column of the first band gets its caption from rmLibelle, hidden Periode_Id
        ' included.
        For Each UC In grdPeriode.Bands(0).Columns
            ' Every column needs a label resource named after the form and the column key, for
            ' example "frmClotureElretra.Cloture_Date".
            UC.Header.Caption = rmLibelle.GetString(Me.Name & "." & UC.Key)
        Next
        'cache les colonnes
        grdPeriode.Bands(0).Columns("Periode_Id").Hidden = True
        ' Cloture_Date is shown but disabled, so the closure date cannot be edited from the grid.
        grdPeriode.Bands(0).Columns("Cloture_Date").CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        grdPeriode.Bands(0).Columns("Cloture_Date").Width = 90
        grdPeriode.Bands(0).Columns("Periode_Lib").Width = 180
        grdPeriode.Bands(0).Columns("Cloture_User").Width = 80
        ' The last visible column stretches to fill the remaining grid width.
        grdPeriode.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn

    End Sub

    '*****************************************************************************
    '* Annulation de cloture
    '*
    '*****************************************************************************
    Private Sub AnnulationCloture()
        '--> Rollback de la transaction
        '
        If Variables.BDD.IsOpen = True Then
            ' Called from CloturerPeriode when the treatment was cancelled after the INSERT and
            ' the event, while the transaction is still open; ROLLBACK discards the INSERT. If the
            ' rollback fails, the method stops without closing the connection.
            If Variables.BDD.ExecuteCommand("ROLLBACK", False) = False Then
                msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            If Variables.BDD.Close = False Then
                msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            End If
        End If
    End Sub

    '*****************************************************************************
    '* Cloture de la période pour l'établissement
    '*
    '*****************************************************************************
    Public Sub CloturerPeriode()
        '--> Connexion à la base de données
        '
        bClotureOk = False
        ' bClotureOk turns True only after the commit and the close both succeed; each failure
        ' before that shows its message and falls through to StopTraitement.
        If Variables.BDD.Open = False Then
            msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        '-------------------------------
        '--> Ouverture de la Transaction
        '
        ElseIf Not Variables.BDD.BeginTransaction(False) Then
            msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            Dim req As String
            Dim ds As New DataSet

            '--> Lecture des données pour libellé de la periode...
            '
            req = "  SELECT (TSC_AnneeCivile.AnneeCivile_Lib || ' : ' || TSC_Periode.Periode_Lib) As Periode_Lib, TSF_Etab.Etab_Nom "
            req &= " FROM TSC_Periode "
            req &= "	  INNER JOIN TSC_AnneeCivile ON TSC_Periode.AnneeCivile_Id = TSC_AnneeCivile.AnneeCivile_Id"
            ' TSF_Etab is joined on a constant, so the query returns one row when both the period
            ' and the establishment exist and none otherwise.
            req &= "   INNER JOIN TSF_Etab ON TSF_Etab.Etab_Id = " & cboEtab.Value
            req &= " WHERE TSC_Periode.Periode_Id = " & _PeriodeId
            If Variables.BDD.ExecuteSelect(req, "InfoCloture", ds, False) = False Then
                msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Else
                req = " INSERT INTO ELRETRA_Cloture (Etab_Id, Periode_Id, Cloture_User, Cloture_Date)"
                req &= " VALUES ("
                req &= cboEtab.Value & ", "
                req &= _PeriodeId & ", "
                req &= ToTxtBDD(Variables.User_Nom) & ", "
                ' Records the current user and the current time as the closure author and date.
                req &= ToDateBDD(Now()) & ") "
                If Variables.BDD.ExecuteInsert(req, False) = False Then
                    msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    '--> Creation de l'evenement
                    '
                    Dim commentaireEven As String = "Cloture"
                    ' With no info row, the event text stays "Cloture"; otherwise, with year label
                    ' A, period label P and establishment name E, it reads "Cloture de 'A : P'
                    ' pour 'E'".
                    If ds.Tables("InfoCloture").Rows.Count > 0 Then
                        commentaireEven &= " de '" & ds.Tables("InfoCloture").Rows(0).Item("Periode_Lib") & "'"
                        commentaireEven &= " pour '" & ds.Tables("InfoCloture").Rows(0).Item("Etab_Nom") & "'"

                    End If
                    ' The cancel flag is checked only after the INSERT and the event are written;
                    ' a cancel then rolls back through AnnulationCloture and leaves at once.
                    SetEvenSoft(Acte.Cloture_ELRETRA, commentaireEven)


                    If TraitementAnnule = True Then
                        AnnulationCloture()
                        Exit Sub
                    End If

                    '-- Validation de la transaction
                    '
                    If Variables.BDD.CommitTransaction(False) = False Then
                        msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    ElseIf Variables.BDD.Close = False Then
                        msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    Else
                        '--> Traitement OK
                        '
                        bClotureOk = True
                    End If
                End If
            End If
        End If
        ' Reached after a success and after every reported failure, ending the treatment that
        ' cmdCloturer_Click started.
        StopTraitement()

    End Sub

    '*****************************************************************************
    '* Vérifie si la période et les créances affectées sont cloturable
    '*
    '*****************************************************************************
    Public Function IsPeriodeCloturable(ByVal Etab_Id As Integer, ByVal Periode_Id As Integer) As Boolean
        ' The result stays False when the cleanup fails, when the receivable list comes back as
        ' Nothing or when an exception is raised; only those return paths and the test below
        ' decide it.
        Dim bResult As Boolean = False
        Try
            '--> Nettoyage des reconstitutions inutiles
            '
            If NettoyerReconstatationInutile(Periode_Id, Etab_Id) = False Then Exit Function
            '--> On test si il existe des créances à affecter
            '
            Dim lstIdCreances As String = GetListeCreancesBordereau(Etab_Id, Periode_Id, "", 0, True)
            If lstIdCreances Is Nothing Then Exit Function
            ' An empty list means no receivables remain to assign, so the period can be closed;
            ' any non-empty list gives False.
            bResult = (lstIdCreances.Length = 0)

        Catch E As Exception
            ' Shows the exception text followed by the last database error message, then returns
            ' False.
            msgBox.Show("Erreur : " & vbNewLine & E.Message & vbNewLine & vbNewLine & Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return bResult

    End Function

    '*****************************************************************************
    '* Annulation de la cloture pour l'établissement et pour la période
    '*
    '*****************************************************************************
    Public Function DeleteCloture(ByVal Etab_Id As Integer, ByVal Periode_Id As Integer) As Boolean
        ' Runs on the current connection without opening a transaction, unlike CloturerPeriode.
        ' The label query runs first because the event text needs it after the row is gone.
        Dim req As String
        Dim ds As New DataSet

        '--> Lecture des données pur libellé de la periode...
        '
        req = "  SELECT (TSC_AnneeCivile.AnneeCivile_Lib || ' : ' || TSC_Periode.Periode_Lib) As Periode_Lib, TSF_Etab.Etab_Nom "
        req &= " FROM TSC_Periode "
        req &= "	  INNER JOIN TSC_AnneeCivile ON TSC_Periode.AnneeCivile_Id = TSC_AnneeCivile.AnneeCivile_Id"
        req &= "   INNER JOIN TSF_Etab ON TSF_Etab.Etab_Id = " & Etab_Id
        req &= " WHERE TSC_Periode.Periode_Id = " & Periode_Id
        ' A failed label read stops the whole reopening, so no row is deleted.
        If Variables.BDD.ExecuteSelect(req, "InfoCloture", ds) = False Then
            msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        req = "  DELETE FROM ELRETRA_Cloture "
        req &= " WHERE Etab_Id = " & Etab_Id
        req &= "   AND Periode_Id = " & Periode_Id
        ' Removes the closure row for this establishment and this period only; closures of the
        ' same period for other establishments are kept.
        If Variables.BDD.ExecuteDelete(req) = False Then
            msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        '--> Creation de l'evenement
        '
        Dim commentaireEven As String = "Annulation cloture"
        ' The event text is built the same way as in CloturerPeriode, with "Annulation cloture" as
        ' its prefix.
        If ds.Tables("InfoCloture").Rows.Count > 0 Then
            commentaireEven &= " de '" & ds.Tables("InfoCloture").Rows(0).Item("Periode_Lib") & "'"
            commentaireEven &= " pour '" & ds.Tables("InfoCloture").Rows(0).Item("Etab_Nom") & "'"

        End If
        SetEvenSoft(Acte.Cloture_ELRETRA, commentaireEven)

        ' True once the delete succeeded and the event was requested.
        Return True

    End Function

    '*****************************************************************************
    '* Initialisation du chargement de la feuille
    '*
    '*****************************************************************************
    Public Overrides Sub ChargeFeuille()
        ' The form stays hidden while the button rights and the establishment combo are set up,
        ' then is shown and given the focus.
        Me.Visible = False
        cmdCloturer.AccesBoutons(Droit.ecriture + Droit.lecture)
        cboEtab.Init()
        Me.Visible = True
        Me.Focus()
    End Sub




End Class
