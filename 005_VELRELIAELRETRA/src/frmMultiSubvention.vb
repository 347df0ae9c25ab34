' Lets the user give one aid ("subvention") to a set of receivables ("créances") for one period in
' a single pass, editing per-row amount, reason, before/after-principal-discount and
' separate-payment values in a grid. Loading fills the combos, queries the receivables named in
' lstCreance and then, for the aid chosen in cboSubvention, fills each row from its existing
' attribution. cmdPropager copies the header values (txtMontant, cboMotif, the two check boxes)
' into every row. cmdAppliquer validates the grid and runs AppliquerSubventionMultiple through
' StartTraitement, which writes every visible row inside one database transaction. Rows that
' succeed get Subvention_Appliquee set, so the filter hides them and lstCreanceModifiee reports
' their ids.
Imports VELRELIA.Affichage.Affichage
Imports VELRELIA.Affichage.Affichage.Curseurs
Imports VELRELIA.Conversion.Convert.RetourDbNull
Imports VELRELIA.[Global]
Imports VELRELIA.[Global].Controls
Imports VELRELIA.[Global].Variables
Imports VELRELIA.Graphisme
Imports VELRELIA.Message
Imports VELRELIA.Message.msgButton
Imports Infragistics.Win.UltraWinGrid

''' <summary>
''' The caller sets lstCreance and Periode_Id before the form loads, because Load builds its queries
''' from them. After the form closes, the caller can read lstCreanceModifiee.
''' </summary>
Public Class frmMultiSubvention
#Region "Variables"
  ''' <summary>
  ''' Comma-separated receivable ids to show. Any token that is not a whole number is dropped when
  ''' the query is built.
  ''' </summary>
  Private _lstCreance As String
  ''' <summary>
  ''' Stays -1 until the caller sets it. It is used in the period default lookup, in the attribution
  ''' call, in the event records and in the history record.
  ''' </summary>
  Private _Periode_Id As Integer = -1
  ''' <summary>
  ''' Only a buffer for the lstCreanceModifiee getter, which rebuilds it from the grid on every
  ''' read.
  ''' </summary>
  Private _lstCreanceModifiee As String = String.Empty

  Private rmMessage As New System.Resources.ResourceManager("VELRELIA.Ressources.Message_ELRETRA", GetType(VELRELIA.Ressources.Ressources).Assembly)
  ''' <summary>
  ''' Column captions are looked up here with the key "&lt;form name&gt;.&lt;column key&gt;".
  ''' </summary>
  Private rmLibelle As New System.Resources.ResourceManager("VELRELIA.Ressources.Libelle_ELRETRA", GetType(VELRELIA.Ressources.Ressources).Assembly)
  ''' <summary>
  ''' Gives the display text for each host mode, which the SQL CASE writes into Hote_Mode_Lib.
  ''' </summary>
  Private rmMode As New System.Resources.ResourceManager("VELRELIA.Ressources.Mode", GetType(VELRELIA.Ressources.Ressources).Assembly)

#End Region

#Region "Propriétés"
  Public Property lstCreance() As String
    Get
      Return _lstCreance

    End Get
    Set(ByVal value As String)
      _lstCreance = value

    End Set
  End Property

  Public Property Periode_Id() As Integer
    Get
      Return _Periode_Id
    End Get
    Set(ByVal value As Integer)
      _Periode_Id = value
    End Set
  End Property

  ''' <summary>
  ''' Builds the result from the grid rather than from a stored list, so it reflects the rows marked
  ''' Subvention_Appliquee by the last successful run. Rows 12 and 7 marked give "12,7", and no
  ''' marked rows give an empty string.
  ''' </summary>
  Public ReadOnly Property lstCreanceModifiee() As String
    Get
      _lstCreanceModifiee = ""
      Dim Row As Infragistics.Win.UltraWinGrid.UltraGridRow
      For Each Row In Me.grdCreance.Rows
        ' Subvention_Appliquee starts as False from the query and is set to True only after a
        ' committed-path success in AppliquerSubventionMultiple.
        If Row.Cells("Subvention_Appliquee").Value Then
          If _lstCreanceModifiee.Length > 0 Then _lstCreanceModifiee &= ","
          _lstCreanceModifiee &= Row.Cells("Creance_Id").Value
        End If
      Next
      Return _lstCreanceModifiee
    End Get
  End Property

#End Region

#Region "Interfaces"
#End Region

#Region "Constructeurs"
  Public Sub New()
    MyBase.New()

    'Cet appel est requis par le Concepteur Windows Form.
    InitializeComponent()

  End Sub
#End Region

#Region "Propriétés"
#End Region

#Region "Evènements"
#End Region

#Region "Méthodes Evènementielles"

  ''' <summary>
  ''' The order matters: InitCombos must run first, because SelectListeCreance ends in
  ''' UpdateColonnesSubvention, which reads cboSubvention.Value to find existing attributions.
  ''' </summary>
  Private Sub frmMultiSubvention_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
    Cursor.Current = Cursors.WaitCursor
    'initialiser l'image et le texte du popup
    Me.Image = VELRELIA.Graphisme.Image.GetFromRessource("VELRELIA.Ressources.reglage.png")

    'Remplissage des combos
    InitCombos()

    'sélection de la liste des créances
    SelectListeCreance()

    Cursor.Current = Cursors.Default

  End Sub

  ''' <summary>
  ''' Choosing another aid loads that aid's period defaults into the header controls and reloads
  ''' every row's attribution columns for the new aid.
  ''' </summary>
  Private Sub cboSubvention_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboSubvention.RowSelected
    ' There is nothing to load when no aid value is set or the value is -1.
    If Me.cboSubvention.Value Is Nothing OrElse Me.cboSubvention.Value = -1 Then Exit Sub

    'Initialisation du montant de l'aide par défaut pour la période
    Me.InitSubventionPeriode(CInt(Me.cboSubvention.Value), Me.txtMontant.Value, Me.chkAvantRP.Checked, Me.chkPaiementSepare.Checked)

    ' The False argument skips the main-window progress bar, which only the initial load shows.
    Me.UpdateColonnesSubvention(Me.cboSubvention.Value, False)

    'Cas particulier : Si l'aide sélectionnée conditionne le montant de l'aide au temps de RF effectué, alors on ne peut pas indiquer son montant directement
    If Me.IsAideChoisieSubventionVar Then
      ' For an aid whose amount is derived from a variable principal discount, the amount is
      ' computed per receivable in cmdPropager, so the header amount cannot be typed.
      Me.txtMontant.Enabled = False
    End If

  End Sub

  ''' <summary>
  ''' Re-entrancy guard: changing the value list below can raise AfterCellUpdate again, and the flag
  ''' makes those nested calls return at once.
  ''' </summary>
  Private grdCreance_ModificationEnCours As Boolean = False
  ''' <summary>
  ''' Only the reason column is handled. A reason typed freely into the drop-down that does not
  ''' exist yet is offered for insertion.
  ''' </summary>
  Private Sub grdCreance_AfterCellUpdate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdCreance.AfterCellUpdate
    If grdCreance_ModificationEnCours Then Exit Sub

    If Not grdCreance.ActiveRow Is Nothing Then
      grdCreance_ModificationEnCours = True

      Try
        Select Case e.Cell.Column.Key.ToLower

          Case "subventionmotif_lib"
            ' The text is trimmed before the lookup, so " Foo " and "Foo" count as the same
            ' reason.
            If Not IsSubventionMotifExistant(e.Cell.Text.Trim) Then
              Dim bAnnule As Boolean = False
              ' bAnnule comes back True when the insertion does not go ahead, and in that case the
              ' drop-down list is left as it was.
              InsertSubventionMotif(e.Cell.Text.Trim, bAnnule)
              If Not bAnnule Then
                ' The value list is rebuilt so that the new reason appears in every row's
                ' drop-down.
                Me.grdCreance.Bands(0).Columns("SubventionMotif_Lib").ValueList = ListSubventionMotif()
              End If
            End If


        End Select
      Catch ex As Exception
      End Try

      grdCreance_ModificationEnCours = False
    End If
  End Sub

  ''' <summary>
  ''' Asks four Yes/No/Cancel questions in turn: amount, reason, before/after principal discount,
  ''' and separate payment. "No" skips only that step. "Cancel" at any step restores the grid to its
  ''' state before the first question, undoing steps already accepted.
  ''' </summary>
  Private Sub cmdPropager_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPropager.Click

    If Not IsSaisieValideInfos() Then Exit Sub

    ' A full copy of the bound table is taken before any change, and the Rollback label rebinds it
    ' to undo the propagation.
    Dim dtOld As DataTable = CType(grdCreance.DataSource, DataTable).Copy()

    Dim reponse As DialogResult
    Dim strQuestion As String = ""
    Dim AvecCalculRF As Boolean = False

    ' For a variable aid, the amount is computed per receivable and the header amount is not used.
    If IsAideChoisieSubventionVar() Then
      strQuestion = "Voulez-vous calculer le montant de l'aide pour les " & Me.grdCreance.Rows.VisibleRowCount & " créances du tableau ?"
      AvecCalculRF = True
    Else
      strQuestion = "Voulez-vous propager le montant de l'aide de " & Me.txtMontant.Text.Trim & " aux " & Me.grdCreance.Rows.VisibleRowCount & " créances du tableau ?"
    End If

    'Montant de l'Aide
    reponse = msgBox.Show(strQuestion, Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
    If reponse = DialogResult.Yes Then
      Dim position As Decimal = 0
      Dim Row As Infragistics.Win.UltraWinGrid.UltraGridRow

      Dim Montant As Integer

      If AvecCalculRF Then
        Me.grdCreance.ProgressBar.Visible = True
      End If

      ' The loop goes over all grid rows, while the question text counts only the visible rows.
      For Each Row In Me.grdCreance.Rows
        If AvecCalculRF Then

          'Calcul du montant de l'aide
          Dim Creance_Id As Integer = CInt(Row.Cells("Creance_Id").Value)
          Dim Subvention_Id As Integer = CInt(Me.cboSubvention.Value)
          Dim dS As DataSet = Nothing

          ' A negative result is taken as a failed computation, and the whole propagation is
          ' undone through Rollback.
          Montant = VELRELIA.[Global].ELRETRA.CalculerMntSubventionVar(Creance_Id, Subvention_Id, dS)
          If Montant < 0 Then
            GoTo Rollback
          End If
          Row.Cells("SubventionAttrib_Mnt_Float").Value = VELRELIA.Conversion.Convert.AmountToDecimal(Montant)

          ' Each row adds 100 / visible count. The bar is moved only when the running value passes
          ' the current position by more than 1. With 40 rows the step is 2.5: the first update
          ' happens at 2.5 (position 2) and the next at 5.0.
          position = position + (100 / Me.grdCreance.Rows.VisibleRowCount)
          If position > Me.grdCreance.ProgressBar.Position + 1 Then
            Me.grdCreance.ProgressBar.Position = System.Convert.ToInt32(position)
            Me.grdCreance.ProgressBar.LabelMessage = position.ToString("0.0") & "%"
          End If
        Else
          ' Without the computation, every row gets the same header amount.
          Row.Cells("SubventionAttrib_Mnt_Float").Value = Me.txtMontant.Value
        End If
      Next

      If AvecCalculRF Then
        Me.grdCreance.ProgressBar.Visible = False
        Me.grdCreance.ProgressBar.Position = 0
      End If

    ElseIf reponse = DialogResult.Cancel Then
      ' Cancel on the amount question undoes nothing but still rebinds the copy.
      GoTo Rollback
    End If

    'Motif de l'Aide
    reponse = msgBox.Show("Voulez-vous propager le motif d'aide '" & Me.cboMotif.Text & "' aux " & Me.grdCreance.Rows.VisibleRowCount & " créances du tableau ?", Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
    If reponse = DialogResult.Yes Then
      Dim Row As Infragistics.Win.UltraWinGrid.UltraGridRow
      For Each Row In Me.grdCreance.Rows
        Row.Cells("SubventionMotif_Lib").Value = Me.cboMotif.Text
      Next
    ElseIf reponse = DialogResult.Cancel Then
      GoTo Rollback
    End If

    'Avant RP
    reponse = msgBox.Show("Voulez-vous propager le fait que cette aide est appliquée " & IIf(Me.chkAvantRP.Checked, "avant", "après") & " la remise de principe aux " & Me.grdCreance.Rows.VisibleRowCount & " créances du tableau ?", Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
    ' The current state of the header check box is copied into every row. The question text reads
    ' "avant" or "après" from it.
    If reponse = DialogResult.Yes Then
      Dim Row As Infragistics.Win.UltraWinGrid.UltraGridRow
      For Each Row In Me.grdCreance.Rows
        Row.Cells("SubventionAttrib_Avant_RP").Value = Me.chkAvantRP.Checked
      Next
    ElseIf reponse = DialogResult.Cancel Then
      GoTo Rollback
    End If

    'Paiement séparé
    reponse = msgBox.Show("Voulez-vous propager le fait que cette aide " & IIf(Me.chkPaiementSepare.Checked, "n'est pas", "est") & " déductible aux " & Me.grdCreance.Rows.VisibleRowCount & " créances du tableau ?", Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
    ' The question reads "n'est pas déductible" when chkPaiementSepare is checked, so checked
    ' means the aid is paid separately.
    If reponse = DialogResult.Yes Then
      Dim Row As Infragistics.Win.UltraWinGrid.UltraGridRow
      For Each Row In Me.grdCreance.Rows
        Row.Cells("SubventionAttrib_Paiement_Separe").Value = Me.chkPaiementSepare.Checked
      Next
    ElseIf reponse = DialogResult.Cancel Then
      GoTo Rollback
    Else
      ' "No" on the last question simply ends the procedure with the earlier accepted steps kept.
      Exit Sub

    End If

    Exit Sub

' Reached only through GoTo. The Exit Sub statements above keep the normal paths from falling into
' it.
Rollback: ' procédure de retour en arrière
    ' Rebinding the copy replaces the rows and their edited values with the snapshot taken on
    ' entry.
    Me.grdCreance.DataSource = dtOld
    Me.grdCreance.DataBind()

  End Sub

  ''' <summary>
  ''' Validates first, then counts and confirms only the rows that will really be written.
  ''' </summary>
  Private Sub cmdAppliquer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAppliquer.Click
    If Not IsSaisieValideGrid() Then Exit Sub

    Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

    'Récupération du nombre de créances sur lesquelles il va y avoir une modification
    Dim nbModif As Integer = 0
    Dim Row As Infragistics.Win.UltraWinGrid.UltraGridRow
    For Each Row In Me.grdCreance.Rows
      ' Rows that are hidden, filtered out (already applied or contentious) or that hold two or
      ' more existing attributions are left out, matching the rows IsSaisieValideGrid checks.
      If Not Row.IsFilteredOut AndAlso Not Row.Hidden AndAlso Row.Cells("NbExemplairesSubvention").Value < 2 Then
        nbModif = nbModif + 1
      End If
    Next


    If msgBox.Show("Vous êtes sur le point de modifier l'attribution de l'aide '" & Me.cboSubvention.Text & "' aux " & nbModif & " créances listées." & vbNewLine & vbNewLine & "Voulez-vous continuer ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
      ' AppliquerSubventionMultiple runs through StartTraitement with the grid progress bar. It
      ' must end by calling StopTraitement, which it does on every path.
      StartTraitement(AddressOf AppliquerSubventionMultiple, Me.grdCreance.ProgressBar)
    End If

    Cursor.Current = Cursors.Default
  End Sub

  Private Sub cmdFermer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFermer.Click
    ' Any answer other than Yes keeps the form open.
    If msgBox.Show("Confirmez-vous la fermeture de cette fenêtre ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then Exit Sub

    Me.Close()
  End Sub

#End Region

#Region "Méthodes"

  ''' <summary>
  ''' Both combos are filled from lists shared with the rest of the program.
  ''' </summary>
  Private Sub InitCombos()
    'Motif
    RempliCombo(ListSubventionMotif(), Me.cboMotif)

    'Combo des Aides déjà attribuées
    RempliCombo(ListSubvention(), Me.cboSubvention)
    ' Selecting the first row gives cboSubvention a value before SelectListeCreance reads it.
    Me.cboSubvention.Rows(0).Selected = True

  End Sub

  ''' <summary>
  ''' Montant, AvantRP and PaiementSepare are outputs. When a caller passes control properties
  ''' ByRef, Visual Basic writes the results back into those properties after the call. On a query
  ''' failure the method exits without touching them.
  ''' </summary>
  Private Sub InitSubventionPeriode(ByVal Subvention_Id As Integer, ByRef Montant As Double, ByRef AvantRP As Boolean, ByRef PaiementSepare As Boolean)
    'Montant de la période pour l'aide choisie
    Dim dsSubvention As New DataSet
    Dim sSQL As String = "  SELECT * "
    sSQL &= " FROM ELRETRA_SubventionPeriode "
    ' Period and aid are concatenated into the SQL text as integers.
    sSQL &= " WHERE Periode_Id = " & Me.Periode_Id
    sSQL &= "   AND Subvention_Id = " & Subvention_Id

    If Not BDD.ExecuteSelect(sSQL, "SubventionPeriode", dsSubvention) Then
      msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
      Exit Sub
    End If

    'récupération du montant de l'aide par défaut pour la période
    If dsSubvention.Tables(0).Rows.Count > 0 Then
      ' Only the first row is read if the period has several settings rows for the aid.
      With dsSubvention.Tables(0).Rows(0)
        Montant = VELRELIA.Conversion.Convert.AmountToDecimal(.Item("SubventionPeriode_Mnt_Defo"))
        AvantRP = CBool(.Item("SubventionPeriode_Avant_RP"))
        PaiementSepare = CBool(.Item("SubventionPeriode_Paiement_Separe"))
      End With
    Else
      ' With no settings for this period, the outputs are reset to 0, False and False after the
      ' warning, so the header shows a zero amount.
      msgBox.Show("Cette aide n'est pas paramétrée pour cette période." & vbNewLine & vbNewLine & "Veuillez vérifier votre configuration des aides pour cette période", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      Montant = 0
      AvantRP = False
      PaiementSepare = False
    End If
  End Sub

  ''' <summary>
  ''' Hides the rows already applied in this session. Calling it again reuses the first condition
  ''' instead of adding another, so conditions never pile up.
  ''' </summary>
  Private Sub FiltrerSubventionDejaAppliquee()
    If Me.grdCreance.DataSource Is Nothing Then
      Exit Sub
    End If

    With Me.grdCreance.Bands(0)
      ' The first call also switches the band to filtering all rows, which the contentious filter
      ' in ModifGridCreance relies on as well.
      If .ColumnFilters("Subvention_Appliquee").FilterConditions.Count = 0 Then ' Filtre sur Subvention_Appliquee
        .Override.RowFilterMode = RowFilterMode.AllRowsInBand
        .ColumnFilters("Subvention_Appliquee").FilterConditions.Add(FilterComparisionOperator.Equals, False)

      Else    ' Juste changer la valeur du filtre si la colonne de la liste est déjà filtrée
        .ColumnFilters("Subvention_Appliquee").FilterConditions(0).ComparisionOperator = FilterComparisionOperator.Equals
        .ColumnFilters("Subvention_Appliquee").FilterConditions(0).CompareValue = False

      End If
    End With
  End Sub

  ''' <summary>
  ''' Marks in red every row whose receivable already has several attributions of the chosen aid.
  ''' Their editable values are blanked, because such rows must be handled on the receivable's own
  ''' record and are skipped by validation and by the apply run.
  ''' </summary>
  Private Sub FiltrerSubventionExistante()
    If Me.grdCreance.DataSource Is Nothing Then
      Exit Sub
    End If

    ' The alternating row colours are reapplied first, so the BackColor = Nothing below falls back
    ' to that style.
    Me.grdCreance.Pyjama()
    Dim Row As Infragistics.Win.UltraWinGrid.UltraGridRow
    For Each Row In Me.grdCreance.Rows
      ' The threshold is more than 1. A receivable with exactly one attribution keeps the values
      ' loaded by UpdateColonnesSubvention.
      If Row.Cells("NbExemplairesSubvention").Value > 1 Then
        Row.Appearance.BackColor = Color.Red
        Row.ToolTipText = "Cette créance possède déjà " & Row.Cells("NbExemplairesSubvention").Value _
                                                   & " affectations de l'aide " & Me.cboSubvention.Text & "." & vbNewLine _
                                                   & "Pour modifier une attribution de cette aide sur cette créance, vous devrez le faire directement sur sa fiche"

        ' These cells are cleared on the grid only. Nothing is written to the database here.
        Row.Cells("SubventionAttrib_Id").Value = System.DBNull.Value
        Row.Cells("SubventionMotif_Lib").Value = System.DBNull.Value
        Row.Cells("SubventionAttrib_Num").Value = System.DBNull.Value
        Row.Cells("SubventionAttrib_Mnt_Float").Value = System.DBNull.Value
        Row.Cells("SubventionAttrib_Constat").Value = System.DBNull.Value
        Row.Cells("SubventionAttrib_Avant_RP").Value = False
        Row.Cells("SubventionAttrib_Paiement_Separe").Value = False
      Else
        Row.Appearance.BackColor = Nothing
        Row.ToolTipText = ""
      End If
    Next

  End Sub

  ''' <summary>
  ''' Loads the receivables named in lstCreance that are also in the allowed establishments. The
  ''' attribution columns come back as typed NULL/False placeholders, which UpdateColonnesSubvention
  ''' then fills per row.
  ''' </summary>
  Private Sub SelectListeCreance()
    Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Chargement)
    fMain.ProgressBar.Position = 0
    fMain.ProgressBar.Visible = True

    ' The CASE turns Hote_Mode into the resource text for each of the three known modes. Any other
    ' mode gives NULL.
    Dim SQL As String = "  SELECT ELRETRA_Creance.Creance_Id, Creance_Contentieux, ELRETRA_Creance.Hote_Id, Hote_EleNom, Hote_ElePre, "
    SQL &= "   COALESCE(TSF_Division.Division_Divcod,'') AS Division_Divcod, "
    SQL &= "   TSF_Regime.Regime_Lib, ELRETRA_Creance.Etab_Id, TSF_Hote.Hote_Mode, "
    SQL &= "	  CASE TSF_Hote.Hote_Mode "
    SQL &= "		  WHEN " & Mode.Agence & " THEN '" & rmMode.GetString(Mode.Agence) & "' "
    SQL &= "		  WHEN " & Mode.Exploitant & " THEN '" & rmMode.GetString(Mode.Exploitant) & "' "
    SQL &= "		  WHEN " & Mode.Tva & " THEN '" & rmMode.GetString(Mode.Tva) & "' "
    SQL &= "	  END AS Hote_Mode_Lib, "
    SQL &= "   Float8(CreanceSolde.SoldeCreance)/100 AS Solde, "
    ' True when the summed rates from joined variable discounts and low-numbered attributions are
    ' above zero. For example, a rate total of 0 plus none gives COALESCE(0)+COALESCE(0) = 0, so
    ' the value is False.
    SQL &= "   ((COALESCE(SUM(RMVar_Taux),0)+COALESCE(SUM(SubventionAttrib_Taux),0)) > 0)::boolean AS Creance_A_Taux, "
    SQL &= "   False::boolean AS Subvention_Appliquee, "
    SQL &= "   Null::text     AS Subvention_Lib, "
    SQL &= "   Null::int2     AS NbExemplairesSubvention, "
    SQL &= "   Null::numeric  AS SubventionAttrib_Id, "
    SQL &= "   Null::text     AS SubventionMotif_Lib, "
    SQL &= "   Null::int2     AS SubventionAttrib_Num, "
    SQL &= "   Null::float8   AS SubventionAttrib_Mnt_Float, "
    SQL &= "   Null::int2     AS SubventionAttrib_Constat, "
    SQL &= "   False::boolean AS SubventionAttrib_Avant_RP, "
    SQL &= "   False::boolean AS SubventionAttrib_Paiement_Separe "
    SQL &= " FROM ELRETRA_Creance "
    SQL &= "   INNER JOIN CreanceSolde ON CreanceSolde.Creance_Id = ELRETRA_Creance.Creance_Id "
    SQL &= "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = ELRETRA_Creance.Hote_Id "
    SQL &= "   INNER JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
    SQL &= "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
    SQL &= "   LEFT JOIN ELRETRA_RMVar ON ELRETRA_RMVar.Creance_Id = ELRETRA_Creance.Creance_Id "
    ' Only attributions numbered below 5 join here, so only they feed Creance_A_Taux. The grid
    ' detail in UpdateColonnesSubvention uses the attributions numbered above 4.
    SQL &= "   LEFT JOIN ELRETRA_SubventionAttrib ON (ELRETRA_SubventionAttrib.Creance_Id = ELRETRA_Creance.Creance_Id AND SubventionAttrib_Num < 5) "

    'Seuls les identifiants numériques de la liste sont repris dans la requête
    Dim lstIdCreance As New List(Of String)
    ' Every token is trimmed and parsed as Long, so "12, abc,7" becomes "12,7". A missing list is
    ' treated as empty.
    For Each strId As String In If(_lstCreance, "").Split(","c)
      Dim idCreance As Long
      If Long.TryParse(strId.Trim, idCreance) Then lstIdCreance.Add(idCreance.ToString)
    Next
    SQL &= " WHERE ELRETRA_Creance.Creance_Id IN (" & String.Join(",", lstIdCreance) & ") "
    ' Restricts the list to the establishments returned by Autorisation.GetListEtab.
    SQL &= "   AND ELRETRA_Creance.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
    SQL &= " GROUP BY ELRETRA_Creance.Creance_Id, ELRETRA_Creance.Creance_Contentieux, ELRETRA_Creance.Hote_Id, Hote_EleNom, Hote_ElePre, "
    SQL &= "   TSF_Division.Division_Divcod, TSF_Regime.Regime_Lib, ELRETRA_Creance.Etab_Id, TSF_Hote.Hote_Mode, CreanceSolde.SoldeCreance "
    SQL &= " ORDER BY Hote_EleNom, Hote_ElePre, Hote_Id, Creance_Id "

    ' BeginUpdate and EndUpdate bracket the fill and the layout, so the grid is redrawn once.
    Me.grdCreance.BeginUpdate()
    ' The caller must run ModifGridCreance right after the fill, because it sets the columns,
    ' filters and attribution values that the rest of the form expects.
    Me.grdCreance.RempliGrid(SQL, True, False, False, False)
    ModifGridCreance()
    Me.grdCreance.EndUpdate()

    fMain.ProgressBar.Visible = False
    Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
  End Sub

  Private Sub ModifGridCreance()
    With Me.grdCreance.Bands(0)
      .ColHeaderLines = 2

      For Each col As UltraGridColumn In .Columns
        ' Every column caption comes from rmLibelle, keyed by the form name and column key.
        col.Header.Caption = rmLibelle.GetString(Me.Name & "." & col.Key)
      Next

      ' The grid is put into edit mode. Columns that should stay read-only are then locked one by
      ' one with NoEdit.
      Me.grdCreance.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Edition

      .Columns("Creance_Id").Hidden = True
      .Columns("Creance_Contentieux").Hidden = True
      .Columns("Hote_Id").Hidden = True
      .Columns("Etab_Id").Hidden = True
      .Columns("Hote_Mode").Hidden = True
      .Columns("Hote_Mode_Lib").Hidden = True
      .Columns("Creance_A_Taux").Hidden = True

      .Columns("Subvention_Appliquee").Hidden = True
      .Columns("NbExemplairesSubvention").Hidden = True
      .Columns("SubventionAttrib_Id").Hidden = True
      .Columns("SubventionAttrib_Num").Hidden = True
      .Columns("SubventionAttrib_Constat").Hidden = True

      .Columns("Solde").Style = ColumnStyle.Double
      .Columns("SubventionAttrib_Mnt_Float").Style = ColumnStyle.DoubleNonNegative
      ' The mask and maximum limit amounts to four whole digits and two decimals, 9999.99 at most.
      .Columns("SubventionAttrib_Mnt_Float").MaskInput = "nnnn.nn"
      .Columns("SubventionAttrib_Mnt_Float").MaxValue = 9999.99
      .Columns("Solde").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
      .Columns("SubventionAttrib_Mnt_Float").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

      ' The reason cell is a drop-down over the known reasons. Text outside the list is handled in
      ' grdCreance_AfterCellUpdate.
      .Columns("SubventionMotif_Lib").ValueList = ListSubventionMotif() 'Rempli le combo de motif possible
      .Columns("SubventionMotif_Lib").Style = ColumnStyle.DropDown
      .Columns("SubventionMotif_Lib").ButtonDisplayStyle = ButtonDisplayStyle.OnCellActivate

      .Columns("Hote_EleNom").CellActivation = Activation.NoEdit
      .Columns("Hote_ElePre").CellActivation = Activation.NoEdit
      .Columns("Division_Divcod").CellActivation = Activation.NoEdit
      .Columns("Regime_Lib").CellActivation = Activation.NoEdit
      .Columns("Hote_Mode_Lib").CellActivation = Activation.NoEdit
      .Columns("Solde").CellActivation = Activation.NoEdit
      .Columns("Subvention_Lib").CellActivation = Activation.NoEdit

      ' Light green marks the four columns the user is expected to edit.
      .Columns("SubventionMotif_Lib").CellAppearance.BackColor = Color.LightGreen
      .Columns("SubventionAttrib_Mnt_Float").CellAppearance.BackColor = Color.LightGreen
      .Columns("SubventionAttrib_Avant_RP").CellAppearance.BackColor = Color.LightGreen
      .Columns("SubventionAttrib_Paiement_Separe").CellAppearance.BackColor = Color.LightGreen

      .Columns("Hote_EleNom").Width = 100
      .Columns("Hote_ElePre").Width = 80
      .Columns("Division_Divcod").Width = 70
      .Columns("Regime_Lib").Width = 70
      .Columns("Hote_Mode_Lib").Width = 70
      .Columns("Solde").Width = 60
      .Columns("Subvention_Lib").Width = 155
      .Columns("SubventionMotif_Lib").Width = 90
      .Columns("SubventionAttrib_Mnt_Float").Width = 65
      .Columns("SubventionAttrib_Avant_RP").Width = 45
      .Columns("SubventionAttrib_Paiement_Separe").Width = 62

    End With

    Me.grdCreance.AutoFitStyle = AutoFitStyle.ExtendLastColumn
    Me.grdCreance.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]

    ' Contentious receivables are filtered out of view, and the condition is added only once.
    If Me.grdCreance.Bands(0).ColumnFilters("Creance_Contentieux").FilterConditions.Count = 0 Then
      Me.grdCreance.Bands(0).Override.RowFilterMode = RowFilterMode.AllRowsInBand
      Me.grdCreance.Bands(0).ColumnFilters("Creance_Contentieux").FilterConditions.Add(FilterComparisionOperator.Equals, False)
    End If

    ' The applied-rows filter has to exist before the attribution columns are filled.
    FiltrerSubventionDejaAppliquee()

    ' True here shows load progress on the main window's bar, which SelectListeCreance has already
    ' made visible.
    Me.UpdateColonnesSubvention(Me.cboSubvention.Value, True)

    ' Pushes the cell values just set into the bound DataTable, so that the copy in cmdPropager
    ' and the marking loop in AppliquerSubventionMultiple see them.
    Me.grdCreance.UpdateData()
  End Sub

  ''' <summary>
  ''' Runs one query per grid row. It stores the number of current attributions of the combo's aid
  ''' in NbExemplairesSubvention, fills the editable columns when there is exactly one, and clears
  ''' them otherwise. FiltrerSubventionExistante is run at the end to flag and blank the rows with
  ''' several.
  ''' </summary>
  Private Sub UpdateColonnesSubvention(ByVal Subvention_Id As Integer, ByVal bAvecProgressBar As Boolean)
    Dim position As Decimal
    Dim dsSA As DataSet
    Dim drSA As DataRow
    Dim sSQL As String
    Dim Row As UltraGridRow


    'Modif des cases du grid
    position = 0
    Dim NumAttribRMVar As Integer = -1
    For Each Row In Me.grdCreance.Rows
      'On récupère les attributions d'aide pour chaque créance
      ' On exclue toutes les attributions d'aide effectuées à des remise de principe où le taux est calculé.
      ' Ces dernières ne doivent pas apparaitre en dehors de la fiche de la créance
      dsSA = New DataSet
      ' The aid used in the query is read from cboSubvention.Value.
      sSQL = "  SELECT ELRETRA_SubventionAttrib.*,SubventionMotif_Lib "
      sSQL &= " FROM ELRETRA_SubventionAttrib "
      sSQL &= "   INNER JOIN ELRETRA_SubventionMotif ON ELRETRA_SubventionMotif.SubventionMotif_Id = ELRETRA_SubventionAttrib.SubventionMotif_Id "
      sSQL &= " WHERE Creance_Id = " & Row.Cells("Creance_Id").Value
      ' Numbers 5 and above are the attributions shown here, and numbers below 5 are left to the
      ' receivable's own record.
      sSQL &= "   AND SubventionAttrib_Num > 4 " 'Exclu les attributions via le mode RF 
      sSQL &= "   AND Subvention_Id = " & Me.cboSubvention.Value
      ' For each attribution number, only the row with the highest constat is kept, and a NULL
      ' constat counts as 9999, so an attribution not yet constated outranks a constated one.
      sSQL &= "   AND COALESCE(SubventionAttrib_Constat,9999) = (SELECT MAX(COALESCE(SA.SubventionAttrib_Constat,9999)) "
      sSQL &= "                                                  FROM ELRETRA_SubventionAttrib AS SA "
      sSQL &= "                                                  WHERE SA.Creance_Id = ELRETRA_SubventionAttrib.Creance_Id "
      sSQL &= "                                                    AND SA.SubventionAttrib_Num = ELRETRA_SubventionAttrib.SubventionAttrib_Num "
      sSQL &= "                                                  ) "
      ' Zero-amount attributions do not count, so an attribution cancelled to 0 shows as none.
      sSQL &= "   AND (SubventionAttrib_Mnt > 0)"
      sSQL &= " ORDER BY SubventionAttrib_Num "

      If Not BDD.ExecuteSelect(sSQL, "SubventionAttrib_Bis", dsSA, False) Then
        msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        msgBox.Show("Erreur de récupération des aides déjà attribuées à " & Row.Cells("Hote_EleNom").Text & " " & Row.Cells("Hote_ElePre").Text & "." & vbNewLine & "La fenêtre des attributions d'aide multiples va se fermer. Si le problème persiste, veuillez contacter VELRELIA.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Me.Close()
      End If

      'Mise à jour des cases 
      Row.Cells("NbExemplairesSubvention").Value = dsSA.Tables("SubventionAttrib_Bis").Rows.Count
      ' The aid name is written on every row, even those with no attribution.
      Row.Cells("Subvention_Lib").Value = Me.cboSubvention.Text

      'S'il y a un seul exemplaire on remplit les colonnes avec les infos
      If dsSA.Tables("SubventionAttrib_Bis").Rows.Count = 1 Then
        ' Exactly one current attribution: its values become the row's editable starting point.
        drSA = dsSA.Tables("SubventionAttrib_Bis").Rows(0)
        Row.Cells("SubventionAttrib_Id").Value = drSA("SubventionAttrib_Id")
        Row.Cells("SubventionMotif_Lib").Value = drSA("SubventionMotif_Lib")
        Row.Cells("SubventionAttrib_Num").Value = drSA("SubventionAttrib_Num")
        Row.Cells("SubventionAttrib_Mnt_Float").Value = VELRELIA.Conversion.Convert.AmountToDecimal(drSA("SubventionAttrib_Mnt"))
        Row.Cells("SubventionAttrib_Constat").Value = drSA("SubventionAttrib_Constat")
        Row.Cells("SubventionAttrib_Avant_RP").Value = drSA("SubventionAttrib_Avant_RP")
        Row.Cells("SubventionAttrib_Paiement_Separe").Value = drSA("SubventionAttrib_Paiement_Separe")
      Else 'si pas d'exemplaire on R.A.Z
        Row.Cells("SubventionAttrib_Id").Value = System.DBNull.Value
        Row.Cells("SubventionMotif_Lib").Value = System.DBNull.Value
        Row.Cells("SubventionAttrib_Num").Value = System.DBNull.Value
        Row.Cells("SubventionAttrib_Mnt_Float").Value = System.DBNull.Value
        Row.Cells("SubventionAttrib_Constat").Value = System.DBNull.Value
        Row.Cells("SubventionAttrib_Avant_RP").Value = False
        Row.Cells("SubventionAttrib_Paiement_Separe").Value = False
      End If

      'MAJ de la Progressbar 
      If bAvecProgressBar Then
        ' The step is based on the total row count, including hidden rows, because the loop visits
        ' all of them.
        position = position + (100 / Me.grdCreance.Rows.Count)
        If position > fMain.ProgressBar.Position + 1 Then
          fMain.ProgressBar.Position = position
          fMain.ProgressBar.LabelMessage = position.ToString("0.0") & "%"
        End If
      End If
    Next

    ' Must come after the counts are set, because it reads NbExemplairesSubvention.
    FiltrerSubventionExistante()
  End Sub

  ''' <summary>
  ''' Runs the whole apply inside one transaction. Any failure or cancellation jumps to
  ''' RollbackTraitement. The normal path commits and then also falls through that label, where
  ''' Connect = False skips the rollback.
  ''' </summary>
  Private Sub AppliquerSubventionMultiple()
    'Connexion à la bdd
    Dim Connect As Boolean = False
    ' Set by AppliquerSubventionMontant. The receivables flagged this way get their modification
    ' date updated after the loop.
    Dim bCreanceModifiee As Boolean 'la date de modification de la créance doit être mise à jour
    Dim Creance_Id As Integer ' Id de la créance en cours de traitement
    Dim position As Decimal
    Dim reponse As DialogResult
    Dim Rapport As New clsRapport
    Dim frm As New VELRELIA.Forms.frmRapport
    Dim strDetailCreanceModifiee As String
    Dim Montant As Integer
    Dim msgModif As String
    Dim lstCreanceEnErreur As String
    Dim lstCreancesOK As String
    Dim lstCreancesModifiees As String


    frm.Succes = False
    bCreanceModifiee = False
    lstCreancesModifiees = ""

    ' Connect becomes True only after both Open and BeginTransaction succeed.
    If Not BDD.Open() Then
      msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
      GoTo RollbackTraitement
    End If

    If Not BDD.BeginTransaction(False) Then
      msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
      GoTo RollbackTraitement
    End If
    ' From here, reaching RollbackTraitement means the open transaction is rolled back and the
    ' connection closed.
    Connect = True

    Me.grdCreance.ProgressBar.Visible = True

    position = 0
    Dim bSucces As Boolean = False
    Creance_Id = 0
    Dim NumAttrib As Integer
    Dim Subvention_Id As Integer = Me.cboSubvention.Value
    Montant = 0

    msgModif = String.Empty
    lstCreanceEnErreur = ""
    lstCreancesOK = ""

    Dim NbAttribAnn As Integer = 0
    Dim NbAttribModif As Integer = 0


    ' The report header counts the visible rows, which are the rows the loop acts on.
    Rapport.Add("Modification des attributions de l'aide '" & Me.cboSubvention.Text & "' de " & Me.grdCreance.Rows.VisibleRowCount & " créances")
    Rapport.Add("")

    ' TraitementAnnule is checked between steps, so a cancellation requested by the user stops the
    ' run and rolls everything back.
    If TraitementAnnule Then GoTo RollbackTraitement

    strDetailCreanceModifiee = ""

    'Pour chaque ligne du grid
    Dim Row As Infragistics.Win.UltraWinGrid.UltraGridRow
    ' bCreanceModifiee is reset for each row, so rows skipped as invisible never enter the
    ' modified list.
    For Each Row In Me.grdCreance.Rows

      bCreanceModifiee = False
      ' On ne traite une modification que si la ligne est visible
      If Not Row.IsFilteredOut AndAlso Not Row.Hidden Then

        bSucces = False

        ' The id is taken from the hidden Creance_Id column.
        Creance_Id = CInt(Row.Cells("Creance_Id").Value) 'Récupération de l'ID de la créance de la ligne en cours

        'vérifie uniquement si la créance n'est pas cloturée
        If VELRELIA.[Global].ELRETRA.IsPeriodeCloturee(Creance_Id) Then
          ' A single receivable in a closed period aborts the whole run, including the rows
          ' already written.
          msgBox.Show("Certaines créances font partie d'une période cloturée. Impossible de les modifier", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
          GoTo RollbackTraitement
        End If

        'récupération des infos sur la ligne
        Montant = VELRELIA.Conversion.Convert.AmountToInteger(Row.Cells("SubventionAttrib_Mnt_Float").Value)
        ' Amounts are converted from the grid's decimal value to the stored integer form.
        If TraitementAnnule Then GoTo RollbackTraitement

        Dim bModif As Boolean = False
        Dim AideAnnulee As Boolean = False

        ' A NULL cell is replaced through SiDbNull before the value becomes a Boolean.
        Dim PaiementSepare As Boolean = VELRELIA.Conversion.Convert.SiDbNull(Row.Cells("SubventionAttrib_Paiement_Separe").Value, Rien)
        Dim AvantRP As Boolean = VELRELIA.Conversion.Convert.SiDbNull(Row.Cells("SubventionAttrib_Avant_RP").Value, Rien)
        ' The reason is resolved again from its text, because the grid holds the label and not the
        ' id. Anything below 1 is taken as not found.
        Dim SubventionMotif_Id As Integer = VELRELIA.[Global].ELRETRA.GetIdSubventionMotif(Row.Cells("SubventionMotif_Lib").Text.Trim)
        If SubventionMotif_Id < 1 Then
          msgBox.Show("Erreur de récupération de l'identifiant du motif d'aide '" & Row.Cells("SubventionMotif_Lib").Text.Trim & "'", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
          GoTo RollbackTraitement
        End If
        Dim NbExemplairesAppliquees As Integer = 0

        'Enlève le signalement d'erreur de la créance (s'il a été mis lors d'un traitement précédent)
        Row.Appearance.BackColor = Nothing
        ' This clears a red mark left by an earlier run, before the result of this one is known.
        Row.ToolTipText = ""

        'Modifie la subvention sur la créance
        If Not VELRELIA.[Global].ELRETRA.AppliquerSubventionMontant(Creance_Id, CInt(Row.Cells("Hote_Id").Value), Me.Periode_Id, Subvention_Id, SubventionMotif_Id, PaiementSepare, AvantRP, Montant, CStr(Row.Cells("Hote_Elenom").Value), CStr(Row.Cells("Hote_Elepre").Value), CType(Row.Cells("Creance_A_Taux").Value, Boolean), msgModif, bModif, AideAnnulee, bCreanceModifiee, bSucces, NbExemplairesAppliquees) Then
          ' A False return means a fault that aborts the run. A per-row failure is reported
          ' through bSucces instead.
          GoTo RollbackTraitement
        End If

        'MAJ du nombre d'attributions
        Row.Cells("NbExemplairesSubvention").Value = NbExemplairesAppliquees

        'signale la créance en erreur (en rouge assorti d'une info-bulle)
        If NbExemplairesAppliquees > 1 Then
          ' The row is flagged the same way FiltrerSubventionExistante flags it.
          Row.Appearance.BackColor = Color.Red
          Row.ToolTipText = "Cette créance possède déjà " & NbExemplairesAppliquees _
                                        & " affectations de l'aide " & Me.cboSubvention.Text & "." & vbNewLine _
                                        & "Pour modifier une attribution de cette aide sur cette créance, vous devrez le faire directement sur sa fiche"
        End If


        If TraitementAnnule Then GoTo RollbackTraitement

        ' Récupération du dernier détail de calcul pour la créance traitée (dernier de la ligne pointée par le msgModif)
        Dim strDetailsCalc As String = msgModif.Substring(Math.Max(0, msgModif.LastIndexOf("¤") + 1))

        ' msgModif can hold several records separated by "¤", and only the last one describes this
        ' receivable. The fields are split on ";": index 1 is the old default, 2 the old amount, 3
        ' the old reason id, and 4 and 5 are "T" for true. For example, a segment
        ' "x;500;300;2;T;F" gives an old amount of 300, reason 2, before-discount True and
        ' separate payment False.
        Dim SA_Variables() As String = strDetailsCalc.Split(";"c)
        ' The string-to-Integer conversions depend on these fields being numeric.
        Dim Ancienne_SA_Valeur_Defaut As Integer = SA_Variables(1)
        Dim Ancien_SA_Montant As Integer = SA_Variables(2)
        Dim Ancien_SA_Motif As Integer = SA_Variables(3)
        Dim SA_AvantRP As Boolean = SA_Variables(4).CompareTo("T") = 0
        Dim SA_Paiement_Sepr As Boolean = SA_Variables(5).CompareTo("T") = 0

        strDetailCreanceModifiee = ""
        'Si ce n'est pas une modif, mais un nouvel ajout (ancien montant de l'aide égal à 0)
        If Ancien_SA_Montant <= 0 Then
          ' An old amount of 0 or less is taken as a new attribution, so the event text reads
          ' "Ajout".
          strDetailCreanceModifiee = "Ajout Aide (multiple) : " & VELRELIA.Conversion.Convert.AmountToDecimal(Montant) & " " & Environnement.Environnement.GetCurrencySymbol
          strDetailCreanceModifiee &= " (" & GetSubventionLibCourt(Subvention_Id)
          strDetailCreanceModifiee &= IIf(AvantRP, ", Av. RP", ", Ap. RP")
          strDetailCreanceModifiee &= IIf(PaiementSepare, ", Pai. sép.", "") & ")"
          strDetailCreanceModifiee &= IIf(Row.Cells("SubventionMotif_Lib").Text.Trim.Length > 0, " (Motif : " & Row.Cells("SubventionMotif_Lib").Text.Trim & ")", "")
        Else


          ' When amount, reason and both flags all match the old values, the detail stays empty
          ' and no event is written for the receivable.
          If Ancien_SA_Montant = Montant _
                   AndAlso Ancien_SA_Motif = SubventionMotif_Id _
                   AndAlso SA_AvantRP = AvantRP _
                   AndAlso SA_Paiement_Sepr = PaiementSepare Then 'Rien n'a été modifié

          Else '  Changement des informations
            ' The text shows old → new amount and flags. The aid name is the same on both sides
            ' because the aid does not change.
            strDetailCreanceModifiee = "Modif Aide (multiple) : " & VELRELIA.Conversion.Convert.AmountToDecimal(Ancien_SA_Montant) & " " & Environnement.Environnement.GetCurrencySymbol
            strDetailCreanceModifiee &= " (" & GetSubventionLibCourt(Subvention_Id)
            strDetailCreanceModifiee &= IIf(SA_AvantRP, ", Av. RP", ", Ap. RP")
            strDetailCreanceModifiee &= IIf(SA_Paiement_Sepr, ", Pai. sép.", "") & ")"

            strDetailCreanceModifiee &= " -> " & VELRELIA.Conversion.Convert.AmountToDecimal(Montant) & " " & Environnement.Environnement.GetCurrencySymbol
            strDetailCreanceModifiee &= " (" & GetSubventionLibCourt(Subvention_Id)
            strDetailCreanceModifiee &= IIf(AvantRP, ", Av. RP", ", Ap. RP")
            strDetailCreanceModifiee &= IIf(PaiementSepare, ", Pai. sép.", "") & ")"
            strDetailCreanceModifiee &= IIf(Row.Cells("SubventionMotif_Lib").Text.Trim.Length > 0, " (Motif : " & Row.Cells("SubventionMotif_Lib").Text.Trim & ")", "")

          End If
        End If

        ' These counts feed the summary text saved in the history record.
        If bModif Then NbAttribModif += 1
        If AideAnnulee Then NbAttribAnn += 1

        If TraitementAnnule Then GoTo RollbackTraitement

        ' The progress step uses the visible count because only visible rows reach this point.
        position = position + (100 / Me.grdCreance.Rows.VisibleRowCount)

        'MAJ de la Progressbar 
        If position > Me.grdCreance.ProgressBar.Position + 1 Then
          Me.grdCreance.ProgressBar.Position = CInt(position)
          Me.grdCreance.ProgressBar.LabelMessage = position.ToString("0.0") & "%"
        End If

        ' On success the event is written only if the detail text is not empty. A failure to write
        ' it aborts the whole run.
        If bSucces Then 'strDetailCreanceModifiee contient les infos pour la fiche du Débiteur : Ajout ou modification
          'appliquer un évènement sur la fiche débiteur
          If strDetailCreanceModifiee.Length <> 0 AndAlso Not VELRELIA.[Global].Evenement.SetEvenFicheELRETRA(Row.Cells("Hote_Id").Value, strDetailCreanceModifiee, Me.Periode_Id) Then
            GoTo RollbackTraitement
          End If

          ' Successful receivables are listed by host name in the report and their ids are added
          ' to lstCreancesOK.
          Rapport.Add(Row.Cells("Hote_EleNom").Value & " " & Row.Cells("Hote_ElePre").Value)

          If lstCreancesOK.Length > 0 Then lstCreancesOK &= ","
          lstCreancesOK &= Creance_Id
        Else
          ' A per-row failure does not stop the loop. The row is reported in red and collected,
          ' and the user decides after the loop whether to undo everything.
          Rapport.Add(Row.Cells("Hote_EleNom").Value & " " & Row.Cells("Hote_ElePre").Value & " : échec de la modification de l'aide", Color.Red, FontStyle.Bold)

          If lstCreanceEnErreur.Length > 0 Then lstCreanceEnErreur &= ","
          lstCreanceEnErreur &= Creance_Id
        End If


      End If


      ' The modified list can include rows that failed, as long as the attribution call set
      ' bCreanceModifiee.
      If bCreanceModifiee Then
        ' créances modifiées
        If lstCreancesModifiees.Length > 0 Then lstCreancesModifiees &= ","
        lstCreancesModifiees &= Creance_Id

      End If

    Next

    'MAJ de la Progressbar --> 100%
    position = 100
    ' The bar is forced to 100% because the steps above only update it once per whole point.
    Me.grdCreance.ProgressBar.Position = CInt(position)
    Me.grdCreance.ProgressBar.LabelMessage = position.ToString("0.0") & "%"

    If TraitementAnnule Then GoTo RollbackTraitement

    ' The history record and the modification dates are written only when at least one receivable
    ' succeeded.
    If lstCreancesOK.Length > 0 Then

      'Enregistrer le traitement
      Dim strResumeLog As String = String.Empty
      ' With 2 cancelled and 3 modified, the text becomes "2 aides annulées et 3 aides modifiées
      ' (Valeurs par défaut : …)". The header defaults are added only when at least one aid was
      ' modified.
      If NbAttribAnn > 0 Then strResumeLog = NbAttribAnn & " aides annulées"
      If NbAttribModif > 0 Then
        If strResumeLog.Length > 0 Then strResumeLog &= " et "
        strResumeLog &= NbAttribModif & " aides modifiées"
        strResumeLog &= " (Valeurs par défaut : " & Me.txtMontant.Text.Trim
        strResumeLog &= " pour l'aide '" & Me.cboSubvention.Text & "' "
        strResumeLog &= IIf(Me.chkPaiementSepare.Checked, "non déductible ", "déductible ")
        strResumeLog &= IIf(Me.chkAvantRP.Checked, "avant", "après") & " la remise de principe)"
      End If

      ' The history record stores the success id list and the accumulated msgModif, and a failure
      ' rolls everything back.
      If Not InsertSaisieMultipleHisto(Me.Periode_Id, ELRETRASaisieMultiple.APPLIQUER_SUBVENTION, strResumeLog, lstCreancesOK, msgModif) Then GoTo RollbackTraitement

      ' Every receivable flagged by the attribution call gets the current date-time in one call.
      If lstCreancesModifiees.Length > 0 AndAlso Not VELRELIA.[Global].ELRETRA.UpdateDateModifCreance(lstCreancesModifiees, Now()) Then
        GoTo RollbackTraitement
      End If

    End If
    If TraitementAnnule Then GoTo RollbackTraitement

    ' The success list is split so that the marking loop can compare ids as strings.
    Dim arrReussi As String() = lstCreancesOK.Split(","c)
    Dim arrEchec As String() = lstCreanceEnErreur.Split(","c)

    Rapport.Add("")

    Rapport.Add(arrReussi.Length & " aides ont été modifiées avec succès")
    If lstCreanceEnErreur.Length > 0 Then
      Rapport.Add(arrEchec.Length & " aides N'ONT PAS pu être modifiées", Color.Red, FontStyle.Bold)
    End If

    ' Affichage du rapport
    frm.Succes = lstCreanceEnErreur.Length = 0
    ' The report is shown as a success only when no receivable failed.
    frm.AfficheRapport(Rapport.Rtf)

    If TraitementAnnule Then GoTo RollbackTraitement

    ' With failures, the user chooses between keeping the successful writes and rolling back the
    ' whole transaction.
    If lstCreanceEnErreur.Length > 0 Then

      reponse = msgBox.Show(arrEchec.Length & " des " & Me.grdCreance.Rows.VisibleRowCount & " créances affichées dans la liste n'ont pas pu recevoir la modification d'Aide." & vbNewLine & "Voulez-vous annuler les modifications d'aide faites sur les autres créances ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
      If reponse = DialogResult.Yes Then GoTo RollbackTraitement

      If TraitementAnnule Then GoTo RollbackTraitement
    End If

    Me.grdCreance.BeginUpdate()

    ' Every bound DataTable row whose Creance_Id text matches a success id is marked, and the
    ' filter applied next hides it.
    For Each drCreance As DataRow In CType(Me.grdCreance.DataSource, DataTable).Rows
      For NumAttrib = 0 To arrReussi.Length - 1
        If arrReussi(NumAttrib).CompareTo(CStr(drCreance("Creance_Id"))) = 0 Then
          drCreance("Subvention_Appliquee") = True
          Exit For
        End If
      Next
    Next

    Me.grdCreance.EndUpdate()

    ' applique le filtre sur Subvention_Appliquee
    FiltrerSubventionDejaAppliquee()

    If TraitementAnnule Then GoTo RollbackTraitement

    'Enregistrer les modifs
    If Not BDD.CommitTransaction(False) Then
      ' A failed commit leaves Connect True, so the label below then rolls back and closes.
      msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
    Else
      ' Connect is cleared before Close, so the fall-through into RollbackTraitement does not try
      ' a rollback after the commit.
      Connect = False
      If Not BDD.Close() Then
        msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
      End If
    End If

' Shared exit for every path, including normal completion. StopAnnulation and StopTraitement must
' always run to release the processing state.
RollbackTraitement:
    StopAnnulation() 'pour interrompre l'annulation en cours et permettre la fermeture de la fenêtre

    ' The rollback happens only while a transaction is still open, meaning an abort or a failed
    ' commit.
    If Connect Then
      If Not BDD.RollbackTransaction(False) Then ' Annule les modifs effectuées
        msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Me.StopTraitement()
        Exit Sub
      End If
      If Not BDD.Close() Then
        msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Me.StopTraitement()
        Exit Sub
      End If
    End If

    'fin progressbar
    Me.grdCreance.ProgressBar.Visible = False

    ' Every path that reaches the end of the method passes through here.
    StopTraitement() 'pour fermer le flag et libérer les curseurs
  End Sub

#End Region

#Region "Méthodes Privées"

  ''' <summary>
  ''' Checks the header amount before propagation. Empty or non-numeric text fails the implicit
  ''' conversion and is caught, a negative value is rejected, and 0 is accepted, which per the
  ''' message cancels existing attributions.
  ''' </summary>
  Private Function IsSaisieValideInfos() As Boolean
    ErrorProvider.Clear()

    Dim montant As Double = 0
    Try
      ' Assigning Text to a Double converts implicitly. For example, "12,50" or "12.50" is parsed
      ' according to the current culture.
      montant = Me.txtMontant.Text
    Catch ex As Exception
      Me.txtMontant.Focus()
      Me.ErrorProvider.SetIconAlignment(txtMontant, ErrorIconAlignment.MiddleLeft)
      Me.ErrorProvider.SetError(txtMontant, "Veuillez indiquer un montant (saisir 0 pour annuler toute attribution existante)")
      Return False
    End Try

    'cas d'un montant négatif
    If montant < 0 Then
      ' The same error text as for unreadable input, shown on the amount box.
      Me.txtMontant.Focus()
      Me.ErrorProvider.SetIconAlignment(txtMontant, ErrorIconAlignment.MiddleLeft)
      Me.ErrorProvider.SetError(txtMontant, "Veuillez indiquer un montant (saisir 0 pour annuler toute attribution existante)")
      Return False
    End If

    Return True
  End Function

  ''' <summary>
  ''' Needs an aid with an id of 1 or more. Each visible row with fewer than two existing
  ''' attributions also needs an amount and both flags. The first missing cell gets focus and stops
  ''' the check.
  ''' </summary>
  Private Function IsSaisieValideGrid() As Boolean
    ErrorProvider.Clear()
    Me.grdCreance.ClearCellError()

    ' The first check stops any run when no real aid is chosen.
    If Me.cboSubvention.Value Is Nothing OrElse Me.cboSubvention.Value < 1 Then
      Me.cboSubvention.Focus()
      Me.ErrorProvider.SetIconAlignment(Me.cboSubvention, ErrorIconAlignment.MiddleLeft)
      Me.ErrorProvider.SetError(Me.cboSubvention, "Veuillez choisir une aide")
      Return False
    End If

    Dim Row As Infragistics.Win.UltraWinGrid.UltraGridRow
    For Each Row In Me.grdCreance.Rows
      ' These conditions select the same rows counted in cmdAppliquer and written by
      ' AppliquerSubventionMultiple.
      If Not Row.IsFilteredOut AndAlso Not Row.Hidden AndAlso Row.Cells("NbExemplairesSubvention").Value < 2 Then
        ' A cell holding only spaces counts as missing, the same as NULL.
        If IsDBNull(Row.Cells("SubventionAttrib_Mnt_Float").Value) OrElse Row.Cells("SubventionAttrib_Mnt_Float").Text.Trim.Length = 0 Then
          Me.grdCreance.CellFocus(Row.Cells("SubventionAttrib_Mnt_Float"), "Veuillez indiquer un montant pour l'aide (saisir 0 pour ne pas attribuer l'aide)")
          Return False
        End If

        If IsDBNull(Row.Cells("SubventionAttrib_Avant_RP").Value) OrElse Row.Cells("SubventionAttrib_Avant_RP").Value Is Nothing Then
          Me.grdCreance.CellFocus(Row.Cells("SubventionAttrib_Avant_RP"), "Veuillez indiquer si l'aide est appliquée avant la remise de principe ou pas")
          Return False
        End If

        If IsDBNull(Row.Cells("SubventionAttrib_Paiement_Separe").Value) OrElse Row.Cells("SubventionAttrib_Paiement_Separe").Value Is Nothing Then
          Me.grdCreance.CellFocus(Row.Cells("SubventionAttrib_Paiement_Separe"), "Veuillez indiquer si l'aide est déductible ou pas")
          Return False
        End If
      End If
    Next

    Return True
  End Function

  ''' <summary>
  ''' Reads SubventionVar_Id for the selected aid. A non-NULL value makes the aid a variable one,
  ''' whose amount is computed per receivable. A query error shows the message and answers False.
  ''' </summary>
  Private Function IsAideChoisieSubventionVar() As Boolean
    'Renvoie Vrai si l'aide sélectionnée est une aide initialisée à partir d'une remise de principe variable

    Dim ds As New DataSet
    ' The id is concatenated from cboSubvention.Value into the SQL text.
    Dim ssql As String = "  SELECT SubventionVar_Id "
    ssql &= " FROM ELRETRA_Subvention "
    ssql &= " WHERE Subvention_Id = " & Me.cboSubvention.Value
    If Not BDD.ExecuteSelect(ssql, "Subvention", ds) Then
      msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
      Return False
    End If

    ' Reads the first returned row and answers True only when SubventionVar_Id is not NULL.
    Return Not IsDBNull(ds.Tables("Subvention").Rows(0).Item("SubventionVar_Id"))
  End Function

#End Region

End Class
