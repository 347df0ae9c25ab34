' Lets the user choose which doors a key family opens by moving rows between two grids: doors
' without access and doors with access. The links live in GCL_Open. SelectListesPorte loads both
' grids from the database, limited to the user's establishments. While editing, AttribuerPorte and
' DesattribuerPorte only move rows between the grids, and nothing is written yet. On validation,
' UpdateAttributionsPorte compares each row's hidden IsAccessible flag, which records the list the
' row was loaded from, with the grid it now sits in, and writes only the differences in one
' transaction. Validating or cancelling reloads both grids from the database.
Imports VELRELIA.Global
Imports VELRELIA.ControlsLook
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Public Class frmAttribuerPorte
  Inherits Forms.PopupTS

  ''' <summary>
  ''' Key family whose door links are shown and edited. It must be set before the form loads,
  ''' because Load runs both queries with it.
  ''' </summary>
  Private _FamilleClef_Id As Integer = -1
  ''' <summary>
  ''' When True, Load switches straight into edit mode by simulating a click on Modifier.
  ''' </summary>
  Private _ModeModif As Boolean = False
  ''' <summary>
  ''' Supplies the grid column captions, looked up as "frmClef." followed by the column key.
  ''' </summary>
  Private rmLibelle As New Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSClef", GetType(Ressources.Ressources).Assembly)

  Public Property FamilleClef_Id() As Integer
    Get
      Return _FamilleClef_Id
    End Get
    Set(ByVal value As Integer)
      _FamilleClef_Id = value
    End Set
  End Property

  ''' <summary>
  ''' The label is the only storage, so reading returns whatever the label shows.
  ''' </summary>
  Public Property LibelleFamilleClef() As String
    Get
      Return lblNom.Text
    End Get
    Set(ByVal Value As String)
      lblNom.Text = Value
    End Set
  End Property

#Region "Constructeur"

  Public Sub New(Optional ByVal ModeModif As Boolean = False)
    ' Cet appel est requis par le concepteur.
    InitializeComponent()

    ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
    _ModeModif = ModeModif
  End Sub

#End Region

#Region "Evènements"

#Region "ModeSaisieChanged"

  Public Event ModeSaisieChanged(ByVal Saisie As Boolean)

#End Region

#End Region

#Region "Evènements de la fiche"

#Region "frmAttribuerPorte_Load"

  Private Sub frmAttribuerPorte_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
    Me.Image = Graphisme.Image.GetFromRessource("VELRELIA.Ressources.porte2.png")
    grdPortesNonAccess.ModeEdit = ModeEdit.Disabled
    grdPortesAccess.ModeEdit = ModeEdit.Disabled
    SelectListesPorte()

    ' The lists are loaded before entering edit mode, so the moves start from the database state.
    If _ModeModif = True Then
      BoutonsAttribuerPorte.PerformModifierClick()
    End If
  End Sub

#End Region

#Region "frmAttribuerPorte_KeyDown"

  Private Sub frmAttribuerPorte_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
    Select Case e.KeyCode
      Case Keys.Escape
        ' Si on est en mode "Modification"
        If BoutonsAttribuerPorte.ModeEdit = ModeEdit.Enabled Then
          BoutonsAttribuerPorte.PerformAnnulerClick()
        Else
          Me.Close()
        End If
    End Select
  End Sub

#End Region

#End Region

#Region "Evènements des contrôles"

#Region "cmdFermer_Click"

  Private Sub cmdFermer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFermer.Click
    ' Cancelling first discards the staged moves, so closing never writes anything.
    If BoutonsAttribuerPorte.ModeEdit = ModeEdit.Enabled Then
      BoutonsAttribuerPorte.PerformAnnulerClick()
    End If
    Me.Close()
  End Sub

#End Region

#Region "BoutonsAttribuerPorte_ModifierClick"

  Private Sub BoutonsAttribuerPorte_ModifierClick() Handles BoutonsAttribuerPorte.ModifierClick
    cmdAjouter.Visible = True
    cmdSupprimer.Visible = True
    ' Tells the host that entry mode has started, for example so it can lock its own controls.
    RaiseEvent ModeSaisieChanged(True)
  End Sub

#End Region

#Region "BoutonsAttribuerPorte_ValiderClick"

  Private Sub BoutonsAttribuerPorte_ValiderClick() Handles BoutonsAttribuerPorte.ValiderClick
    ' Writes only when the button bar is still in edit mode. After the write, the grids are
    ' reloaded, so the flags match the database again.
    If BoutonsAttribuerPorte.ModeEdit = ModeEdit.Enabled Then
      UpdateAttributionsPorte()
    End If
    cmdAjouter.Visible = False
    cmdSupprimer.Visible = False
    RaiseEvent ModeSaisieChanged(False)
    SelectListesPorte()
  End Sub

#End Region

#Region "BoutonsAttribuerPorte_AnnulerClick"

  Private Sub BoutonsAttribuerPorte_AnnulerClick() Handles BoutonsAttribuerPorte.AnnulerClick
    cmdAjouter.Visible = False
    cmdSupprimer.Visible = False
    RaiseEvent ModeSaisieChanged(False)
    ' Reloading from the database throws away every row moved since Modifier was clicked.
    SelectListesPorte()
  End Sub

#End Region

#Region "cmdAjouter_Click"

  Private Sub cmdAjouter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAjouter.Click
    AttribuerPorte()
  End Sub

#End Region

#Region "cmdSupprimer_Click"

  Private Sub cmdSupprimer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSupprimer.Click
    DesattribuerPorte()
  End Sub

#End Region

#Region "grdPortesNonAccess_DoubleClick"

  Private Sub grdPortesNonAccess_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdPortesNonAccess.DoubleClick
    ' Double-click moves rows only in edit mode. Otherwise it does nothing.
    If BoutonsAttribuerPorte.ModeEdit = ModeEdit.Enabled Then
      AttribuerPorte()
    End If
  End Sub

#End Region

#Region "grdPortesAccess_DoubleClick"

  Private Sub grdPortesAccess_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdPortesAccess.DoubleClick
    If BoutonsAttribuerPorte.ModeEdit = ModeEdit.Enabled Then
      DesattribuerPorte()
    End If
  End Sub

#End Region

#End Region

#Region "Méthodes"

#Region "SelectListesPorte"

  Private Sub SelectListesPorte()
    Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)
    ' Doors of the permitted establishments that have no GCL_Open link for this family.
    ' IsAccessible is fixed to False so that each row remembers it started without access. The
    ' column order must match the second query, because moves copy cells by index.
    Dim Req As String =
      "  SELECT Porte_Id, Porte_Lib, Porte.Batiment_Id, False::boolean As IsAccessible" &
      " FROM GCL_Porte AS Porte" &
      "    INNER JOIN GCL_Batiment ON Porte.Batiment_Id = GCL_Batiment.Batiment_Id" &
      " WHERE Not Exists (" &
      "   SELECT 1" &
      "       FROM GCL_Porte" &
      "        INNER JOIN GCL_Open ON GCL_Open.Porte_Id = GCL_Porte.Porte_Id" &
      "       WHERE FamilleClef_Id = " & _FamilleClef_Id &
      "        AND Porte.Porte_Id = GCL_Porte.Porte_Id)" &
      "   AND GCL_Batiment.Etab_Id IN (" & Autorisation.GetListEtab & ")" &
      " ORDER BY Porte_Lib"

    grdPortesNonAccess.BeginUpdate()
    ' Column setup runs only when the fill reports success, so a failed query leaves the grid
    ' unconfigured.
    If grdPortesNonAccess.RempliGrid(Req, True, False, False, False) Then ModifGridPortesNonAccess()
    grdPortesNonAccess.EndUpdate()

    ' Doors linked to the family through GCL_Open, with IsAccessible fixed to True. Porte_Id is
    ' aliased so both grids get the same column keys.
    Req =
      "  SELECT GCL_Porte.Porte_Id As Porte_Id, Porte_Lib, GCL_Porte.Batiment_Id, True::boolean As IsAccessible" &
      " FROM GCL_Porte" &
      "   INNER JOIN GCL_Open ON GCL_Porte.Porte_Id = GCL_Open.Porte_Id" &
      "   INNER JOIN GCL_Batiment ON GCL_Porte.Batiment_Id = GCL_Batiment.Batiment_Id" &
      " WHERE FamilleClef_Id = " & _FamilleClef_Id &
      "   AND GCL_Batiment.Etab_Id IN (" & Autorisation.GetListEtab & ")" &
      " ORDER BY porte_lib"

    grdPortesAccess.BeginUpdate()
    If grdPortesAccess.RempliGrid(Req, True, False, False, False) Then ModifGridPortesAccess()
    grdPortesAccess.EndUpdate()

    AjusterBoutonsAjoutSuppr()
    Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Fleche)
  End Sub

#End Region

#Region "ModifGridPortesNonAccess"

  Private Sub ModifGridPortesNonAccess()
    Dim band As UltraGridBand = grdPortesNonAccess.Bands(0)

    Dim col As UltraGridColumn = Nothing

    ' Captions come from the resources under the column keys. For example, the key porte_lib reads
    ' the entry "frmClef.porte_lib".
    For Each col In band.Columns
      col.Header.Caption = rmLibelle.GetString("frmClef." & col.Key)
    Next col

    ' The id and the origin flag stay hidden but are still needed: UpdateAttributionsPorte reads
    ' both.
    band.Columns("porte_id").Hidden = True
    band.Columns("IsAccessible").Hidden = True

    band.Columns("batiment_id").CellClickAction = CellClickAction.RowSelect
    band.Columns("porte_lib").CellClickAction = CellClickAction.RowSelect

    ' Shows the building name in place of Batiment_Id. The drop-down appears only on the active
    ' cell, and clicks select the whole row because edit mode on the grid is disabled.
    band.Columns("Batiment_Id").ValueList = ListBatiment()
    band.Columns("Batiment_Id").Style = ColumnStyle.DropDownList
    band.Columns("Batiment_Id").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate

    grdPortesNonAccess.AutoFitStyle = AutoFitStyle.ResizeAllColumns
    grdPortesNonAccess.RowSelectors = Infragistics.Win.DefaultableBoolean.False
    ' Extended selection lets the user move several doors at once. The first row is preselected so
    ' that Ajouter works without clicking a row first.
    grdPortesNonAccess.SelectTypeRow = SelectType.Extended
    If grdPortesNonAccess.Rows.Count > 0 Then grdPortesNonAccess.Rows(0).Selected = True
    AjusterBoutonsAjoutSuppr()
  End Sub

#End Region

#Region "ModifGridPortesAccess"

  ''' <summary>
  ''' Same setup as ModifGridPortesNonAccess, applied to the grid of doors with access.
  ''' </summary>
  Private Sub ModifGridPortesAccess()
    Dim band As UltraGridBand = grdPortesAccess.Bands(0)

    Dim col As UltraGridColumn = Nothing

    For Each col In band.Columns
      col.Header.Caption = rmLibelle.GetString("frmClef." & col.Key)
    Next col

    band.Columns("porte_id").Hidden = True
    band.Columns("IsAccessible").Hidden = True

    band.Columns("batiment_id").CellClickAction = CellClickAction.RowSelect
    band.Columns("porte_lib").CellClickAction = CellClickAction.RowSelect

    band.Columns("Batiment_Id").ValueList = ListBatiment()
    band.Columns("Batiment_Id").Style = ColumnStyle.DropDownList
    band.Columns("Batiment_Id").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate

    grdPortesAccess.AutoFitStyle = AutoFitStyle.ResizeAllColumns
    grdPortesAccess.RowSelectors = Infragistics.Win.DefaultableBoolean.False
    grdPortesAccess.SelectTypeRow = SelectType.Extended
    If grdPortesAccess.Rows.Count > 0 Then grdPortesAccess.Rows(0).Selected = True
    AjusterBoutonsAjoutSuppr()
  End Sub

#End Region

#Region "ListBatiment"

  ''' <summary>
  ''' Lists every building without the establishment filter, so any Batiment_Id shown in either grid
  ''' resolves to a name. It is queried again each time a grid is configured.
  ''' </summary>
  Private Function ListBatiment() As ValueList
    Dim ValList As New ValueList
    Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)
    Dim Req As String

    Req =
      "  SELECT batiment_id, batiment_lib" &
      " FROM gcl_batiment " &
      " ORDER BY batiment_lib"

    ValList = VELRELIA.Global.Controls.RempliValueList(Req, "batiment_id", "batiment_lib")
    Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Fleche)
    Return ValList
  End Function

#End Region

#Region "UpdateAttributionsPorte"

  Private Sub UpdateAttributionsPorte()
    Dim IsAccessible As Boolean = True
    Dim Req As String
    Dim row As UltraGridRow
    Dim Erreur As Boolean = False

    Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)
    ' Every statement runs inside one transaction, and the commit is attempted only if no
    ' statement reported an error.
    If Not BDD.Open() Then
      MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
    ElseIf Not BDD.BeginTransaction(False) Then
      MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
    Else
      ' A row in the no-access grid whose flag is still True was loaded as accessible and has been
      ' moved, so its link is deleted. Example: family 5 and door 12 moved out gives "DELETE FROM
      ' GCL_Open WHERE familleclef_id = 5 AND porte_id = 12". A door moved out and back again ends
      ' in its original grid with a matching flag, so it produces no statement.
      For Each row In grdPortesNonAccess.Rows
        IsAccessible = row.Cells("IsAccessible").Value
        If IsAccessible Then
          Req = "  DELETE FROM GCL_Open"
          Req &= " WHERE familleclef_id = " & _FamilleClef_Id
          Req &= " AND porte_id = " & row.Cells("porte_id").Value
          If BDD.ExecuteDelete(Req, False) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Erreur = True
            ' The first failure stops the loop and sets Erreur, which skips the insert pass and
            ' the commit.
            Exit For
          End If
        End If
      Next

      If Not Erreur Then
        ' The mirror case: a row with access whose flag is False came from the no-access list, so
        ' a link is inserted for it.
        For Each row In grdPortesAccess.Rows
          IsAccessible = row.Cells("IsAccessible").Value
          If IsAccessible = False Then
            Req = "  INSERT INTO GCL_Open ("
            Req &= " familleclef_id, porte_id"
            Req &= " ) VALUES ("
            Req &= _FamilleClef_Id & "," & row.Cells("Porte_Id").Value
            Req &= ")"
            If BDD.ExecuteUpdate(Req, False) = False Then
              MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
              Erreur = True
              Exit For
            End If
          End If
        Next
      End If

      If Not Erreur Then
        If BDD.CommitTransaction(False) = False Then
          MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
          ' The connection is closed here, only after a successful commit.
          If BDD.Close() = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
          End If
        End If
      End If
    End If

    Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Fleche)
  End Sub

#End Region

#Region "AttribuerPorte"

  Private Sub AttribuerPorte()
    Dim SourceRow As UltraGridRow
    Dim DestRow As UltraGridRow
    Dim Col As Integer

    ' With nothing selected, neither grid is touched.
    If grdPortesNonAccess.Selected.Rows.Count > 0 Then
      grdPortesAccess.Selected.Rows.Clear()
      grdPortesNonAccess.BeginUpdate()
      grdPortesAccess.BeginUpdate()
      ' Iterates backward because deleting a row also removes it from the selection. Going forward
      ' would shift the indexes and skip rows: with 3 selected, deleting index 0 would move the
      ' old index 1 down to 0.
      For Ligne As Integer = grdPortesNonAccess.Selected.Rows.Count - 1 To 0 Step -1
        SourceRow = grdPortesNonAccess.Selected.Rows(Ligne)
        DestRow = grdPortesAccess.Bands(0).AddNew
        ' Copies every cell by position, including the original IsAccessible value, which is what
        ' UpdateAttributionsPorte relies on. The column order of the two grids must therefore
        ' match.
        For Col = 0 To DestRow.Cells.Count - 1
          DestRow.Cells(Col).Value = SourceRow.Cells(Col).Value
        Next
        DestRow.Selected = True
        ' Deleting with False removes the row without asking the user to confirm.
        grdPortesNonAccess.Selected.Rows(Ligne).Delete(False)
      Next Ligne
      grdPortesAccess.EndUpdate()
      grdPortesNonAccess.EndUpdate()
      AjusterBoutonsAjoutSuppr()
    End If
  End Sub

#End Region

#Region "DesattribuerPorte"

  ''' <summary>
  ''' Mirror of AttribuerPorte: moves the selected doors from the access grid back to the no-access
  ''' grid, with the same backward iteration and cell copy.
  ''' </summary>
  Private Sub DesattribuerPorte()
    Dim SourceRow As UltraGridRow
    Dim DestRow As UltraGridRow
    Dim Col As Integer

    If grdPortesAccess.Selected.Rows.Count > 0 Then
      grdPortesNonAccess.Selected.Rows.Clear()
      grdPortesNonAccess.BeginUpdate()
      grdPortesAccess.BeginUpdate()
      For Ligne As Integer = grdPortesAccess.Selected.Rows.Count - 1 To 0 Step -1
        SourceRow = grdPortesAccess.Selected.Rows(Ligne)
        DestRow = grdPortesNonAccess.Bands(0).AddNew
        For Col = 0 To DestRow.Cells.Count - 1
          DestRow.Cells(Col).Value = SourceRow.Cells(Col).Value
        Next
        DestRow.Selected = True
        grdPortesAccess.Selected.Rows(Ligne).Delete(False)
      Next Ligne
      grdPortesAccess.EndUpdate()
      grdPortesNonAccess.EndUpdate()
      AjusterBoutonsAjoutSuppr()
    End If
  End Sub

#End Region

#Region "AjusterBoutonsAjoutSuppr"

  ''' <summary>
  ''' Each button is enabled only when its source grid has rows: Ajouter moves from the no-access
  ''' grid and Supprimer moves from the access grid. It runs after every reload and every move.
  ''' </summary>
  Private Sub AjusterBoutonsAjoutSuppr()
    cmdAjouter.Enabled = grdPortesNonAccess.Rows.Count > 0
    cmdSupprimer.Enabled = grdPortesAccess.Rows.Count > 0
  End Sub

#End Region

#End Region
End Class
