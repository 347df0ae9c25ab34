' Lets the user delete the most recent constatation for a chosen establishment and period.
' Selecting a row in either combo calls SelectDerniereConstatation, which reads the
' highest-numbered constatation, keeps its id and number, shows its date in the label and enables
' OK only when one exists. Clicking OK checks the access right, asks for confirmation and rejects
' a closed period, then hands SupprimerConstatation to StartTraitement. That routine blocks the
' creances, deletes inside a database transaction, refreshes the selection and unblocks them; the
' two Set helpers update controls from outside the UI thread.
Imports VELRELIA.ControlsLook
Imports VELRELIA.Global

Public Class frmSupprConstatation
    Inherits VELRELIA.Forms.FormTS

    ''' <summary>
    ''' Minus one means no constatation was found; both fields are always reset together, and
    ''' _LastConstat_Num is the value passed to the deletion.
    ''' </summary>
    Private _LastConstat_Id As Integer = -1
    Private _LastConstat_Num As Integer = -1

    Private _Periode_Id As Integer
    Private _Etab_Id As Integer

    Public Property Periode_Id() As Integer
        Get
            Return _Periode_Id
        End Get
        Set(ByVal value As Integer)
            _Periode_Id = value
        End Set
    End Property

    Public Property Etab_Id() As Integer
        Get
            Return _Etab_Id
        End Get
        Set(ByVal value As Integer)
            _Etab_Id = value
        End Set
    End Property


    Private Sub cboEtab_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboEtab.RowSelected
        SelectDerniereConstatation()
    End Sub

    Private Sub cboPeriode_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboPeriode.RowSelected
        SelectDerniereConstatation()
    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        ' Any access other than Modification ends the click silently, before the confirmation.
        If Autorisation.TypeAcces(VELRELIA.Global.Droit.SuppressionConstatation, True) <> TypeAcces.Modification Then Exit Sub

        ' The label holds the text built in SelectDerniereConstatation, lowercased so it reads
        ' inside the sentence.
        If msgBox.Show(Me, "Etes-vous sûr de vouloir supprimer la constatation faite " & lblTitreDateDerniereConstat.Text.ToLower & " ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then

            ' This check runs after the user answers Yes, and stops before any blocking or
            ' transaction starts.
            If VELRELIA.Global.ELRETRA.IsPeriodeCloturee(cboEtab.Value, cboPeriode.Value) Then
                msgBox.Show(Me, "Cette période est cloturée pour cet établissement." & vbCrLf & "Il est impossible d'en modifier les constatations.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            If Passe.Hyper.IsHyperOk Then
                ' SupprimerConstatation is passed as a ThreadStart, so its control updates go
                ' through the Invoke helpers below.
                StartTraitement(New System.Threading.ThreadStart(AddressOf SupprimerConstatation), Variables.fMain.ProgressBar)
            End If
        End If
    End Sub

    Private Sub SupprimerConstatation()
        ' True only between a successful BeginTransaction and a successful commit; if
        ' SuppressionConstatation returns False or the commit fails, it stays True and the block
        ' below rolls back and closes.
        Dim TransactionOK As Boolean = False
        Dim Creance_Id As Integer

        StopAnnulation()

        ' A return of -1 means the creances could not be blocked, so nothing is opened or deleted.
        Creance_Id = VELRELIA.Global.ELRETRA.GererBlocageCreances(cboPeriode.Value, cboEtab.Value, "Suppression d'une constatation", True)

        If Creance_Id = -1 Then
            StopTraitement()
            Exit Sub
        End If

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)

        'Ouverture de la Base de données
        If Not Variables.BDD.Open Then
            msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            'Debut de la transaction
            If Not Variables.BDD.BeginTransaction(False) Then
                msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                'Debut de la transaction OK
                TransactionOK = True

                ' The number and label text come from the last SelectDerniereConstatation; the
                ' refresh that follows runs before the commit, while the transaction is still
                ' open.
                If SuppressionConstatation(cboEtab.Value, cboPeriode.Value, _LastConstat_Num, lblTitreDateDerniereConstat.Text) Then
                    'On regarde encore si on peut supprimer
                    SelectDerniereConstatation()

                    If Not Variables.BDD.CommitTransaction(False) Then
                        msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        TransactionOK = False
                        'Fermeture de la Base de Données
                        If Not Variables.BDD.Close Then
                            msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                    End If
                End If
            End If
        End If

        If TransactionOK Then
            If Not Variables.BDD.RollbackTransaction(False) Then
                msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            Else
                'Fermeture de la Base de Données
                If Not Variables.BDD.Close Then
                    msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            End If
        End If

        ' Reached after a commit, a failed Open or BeginTransaction, or a successful rollback and
        ' close, so in those cases the blocking taken above is released.
        If Not VELRELIA.Global.ELRETRA.DebloquerCreance(Creance_Id, True) Then Exit Sub

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)

        StopTraitement()
    End Sub

    Public Sub SelectDerniereConstatation()
        Dim sSQL As String
        Dim ds As DataSet

        ' A missing or non-positive period or establishment clears the stored constatation and
        ' disables OK without querying.
        If cboPeriode.Value Is Nothing OrElse cboPeriode.Value < 1 Then
            SetDateDerniereConstat("Aucune")
            _LastConstat_Id = -1
            _LastConstat_Num = -1
            SetBoutons(False)
            Exit Sub
        End If
        If cboEtab.Value Is Nothing OrElse cboEtab.Value < 1 Then
            SetDateDerniereConstat("Aucune")
            _LastConstat_Id = -1
            _LastConstat_Num = -1
            SetBoutons(False)
            Exit Sub
        End If


        sSQL = "  SELECT Constat_Id, Constat_Num, ('Le ' || TO_CHAR(Constat_Date_Heure, 'DD/MM/YY') || ' à ' || Constat_Date_Heure::time)::text AS DateConstat "
        sSQL &= " FROM ELRETRA_Constat "

        sSQL &= " WHERE Periode_Id = " & CInt(cboPeriode.Value)
        sSQL &= " AND Etab_Id = " & CInt(cboEtab.Value)

        ' Descending order with LIMIT 1 keeps only the highest Constat_Num: with constatations 1,
        ' 2 and 3, row 3 is returned.
        sSQL &= " ORDER BY Constat_Num DESC "
        sSQL &= " LIMIT 1 "

        ds = New DataSet
        ' On a query error only OK is disabled; the stored id, number and label keep their
        ' previous values.
        If Not Variables.BDD.ExecuteSelect(sSQL, "Constat", ds) Then
            msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            cmdOk.Enabled = False
            Exit Sub
        End If

        If ds.Tables("Constat").Rows.Count = 0 Then
            SetDateDerniereConstat("Aucune")
            _LastConstat_Id = -1
            _LastConstat_Num = -1
        Else
            SetDateDerniereConstat(ds.Tables("Constat").Rows(0)("DateConstat"))
            _LastConstat_Id = CInt(ds.Tables("Constat").Rows(0)("Constat_Id"))
            _LastConstat_Num = CInt(ds.Tables("Constat").Rows(0)("Constat_Num"))
        End If

        ' OK follows the id, so it is enabled only when a row was found.
        SetBoutons(_LastConstat_Id > 0)
    End Sub

    Public Delegate Sub SetDateDerniereConstatCallback(ByVal Value As String)
    ''' <summary>
    ''' From another thread the call is re-issued through Me.Invoke, so it runs again on the form's
    ''' thread where InvokeRequired is False.
    ''' </summary>
    Private Sub SetDateDerniereConstat(ByVal Value As String)
        If lblTitreDateDerniereConstat.InvokeRequired Then
            Dim d As New SetDateDerniereConstatCallback(AddressOf SetDateDerniereConstat)
            Me.Invoke(d, Value)
        Else
            lblTitreDateDerniereConstat.Text = Value
        End If
    End Sub

    Public Delegate Sub SetBoutonsCallback(ByVal bEnabled As Boolean)
    Private Sub SetBoutons(ByVal bEnabled As Boolean)
        If cmdOk.InvokeRequired Then
            Dim d As New SetBoutonsCallback(AddressOf SetBoutons)
            Me.Invoke(d, bEnabled)
        Else
            cmdOk.Enabled = bEnabled
        End If
    End Sub

    ''' <summary>
    ''' The form stays hidden while both combos fill; the establishment caption shows only when its
    ''' combo has more than one row.
    ''' </summary>
    Public Overrides Sub ChargeFeuille()
        Me.Visible = False

        cboEtab.Init()
        lblTitreEtab.Visible = (cboEtab.Rows.Count > 1)

        cboPeriode.Init(VELRELIA.Global.Appli.ELRETRA)

        Me.Visible = True
        Me.Focus()
    End Sub
End Class
