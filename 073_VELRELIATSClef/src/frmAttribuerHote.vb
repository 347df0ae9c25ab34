Imports VELRELIA.Global
Imports VELRELIA.ControlsLook
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

''' <summary>
''' Prêt des clés d'une famille à des hôtes (onglet Clé de frmClef, bouton "Prêter des Clés") :
''' à gauche les hôtes sans clé de cette famille, à droite ses porteurs. Chaque porteur ajouté
''' reçoit le premier exemplaire libre de la famille ; un porteur retiré rend le sien.
''' </summary>
Public Class frmAttribuerHote
  Inherits Forms.PopupTS

  Private _FamilleClef_Id As Integer = -1
  Private _ModeModif As Boolean = False
  Private rmLibelle As New Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSClef", GetType(Ressources.Ressources).Assembly)

  Public Property FamilleClef_Id() As Integer
    Get
      Return _FamilleClef_Id
    End Get
    Set(ByVal value As Integer)
      _FamilleClef_Id = value
    End Set
  End Property

  Public Property LibelleFamilleClef() As String
    Get
      Return lblNom.Text
    End Get
    Set(ByVal Value As String)
      lblNom.Text = Value
    End Set
  End Property

  ''' <summary>
  ''' ModeModif True ouvre la fiche directement en modification.
  ''' </summary>
  Public Sub New(Optional ByVal ModeModif As Boolean = False)
    InitializeComponent()
    _ModeModif = ModeModif
  End Sub

#Region "Evènements"

  Private Sub frmAttribuerHote_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
    Me.Image = Graphisme.Image.GetFromRessource("VELRELIA.Ressources.clefs.png")
    grdHotes.ModeEdit = ModeEdit.Disabled
    grdPorteurs.ModeEdit = ModeEdit.Disabled
    SelectListesHote()
    If _ModeModif Then BoutonsAttribuerHote.PerformModifierClick()
  End Sub

  Private Sub frmAttribuerHote_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
    If e.KeyCode = Keys.Escape Then
      If BoutonsAttribuerHote.ModeEdit = ModeEdit.Enabled Then
        BoutonsAttribuerHote.PerformAnnulerClick()
      Else
        Me.Close()
      End If
    End If
  End Sub

  Private Sub cmdFermer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFermer.Click
    If BoutonsAttribuerHote.ModeEdit = ModeEdit.Enabled Then BoutonsAttribuerHote.PerformAnnulerClick()
    Me.Close()
  End Sub

  Private Sub BoutonsAttribuerHote_ModifierClick() Handles BoutonsAttribuerHote.ModifierClick
    cmdAjouter.Visible = True
    cmdSupprimer.Visible = True
  End Sub

  Private Sub BoutonsAttribuerHote_ValiderClick() Handles BoutonsAttribuerHote.ValiderClick
    If BoutonsAttribuerHote.ModeEdit = ModeEdit.Enabled Then UpdateAttributionsHote()
    cmdAjouter.Visible = False
    cmdSupprimer.Visible = False
    SelectListesHote()
  End Sub

  Private Sub BoutonsAttribuerHote_AnnulerClick() Handles BoutonsAttribuerHote.AnnulerClick
    cmdAjouter.Visible = False
    cmdSupprimer.Visible = False
    SelectListesHote()
  End Sub

  Private Sub cmdAjouter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAjouter.Click
    DeplacerHotes(grdHotes, grdPorteurs)
  End Sub

  Private Sub cmdSupprimer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSupprimer.Click
    DeplacerHotes(grdPorteurs, grdHotes)
  End Sub

  Private Sub grdHotes_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdHotes.DoubleClick
    If BoutonsAttribuerHote.ModeEdit = ModeEdit.Enabled Then DeplacerHotes(grdHotes, grdPorteurs)
  End Sub

  Private Sub grdPorteurs_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdPorteurs.DoubleClick
    If BoutonsAttribuerHote.ModeEdit = ModeEdit.Enabled Then DeplacerHotes(grdPorteurs, grdHotes)
  End Sub

#End Region

#Region "Méthodes"

  ''' <summary>
  ''' IsPorteur garde la liste d'où vient chaque ligne : l'enregistrement le compare à la liste où
  ''' elle se trouve. Les deux requêtes rendent les mêmes colonnes dans le même ordre.
  ''' </summary>
  Private Sub SelectListesHote()
    Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)
    Dim Req As String =
      "  SELECT Hote_Id, (Hote_EleNom || ' ' || Hote_ElePre) As Porteur, (-1)::numeric As Clef_Id, False::boolean As IsPorteur" &
      " FROM TSF_Hote" &
      " WHERE Hote_Supprime = False" &
      "   AND Etab_Id IN (" & Autorisation.GetListEtab & ")" &
      "   AND Hote_Id Not In (SELECT GCL_Pret.Hote_Id FROM GCL_Pret" &
      "     INNER JOIN GCL_Clef ON GCL_Pret.Clef_Id = GCL_Clef.Clef_Id WHERE GCL_Clef.FamilleClef_Id = @p0)" &
      " ORDER BY Porteur"
    RempliGrid(grdHotes, Req)

    Req =
      "  SELECT TSF_Hote.Hote_Id, (Hote_EleNom || ' ' || Hote_ElePre) As Porteur, GCL_Pret.Clef_Id, True::boolean As IsPorteur" &
      " FROM GCL_Pret" &
      "   INNER JOIN GCL_Clef ON GCL_Pret.Clef_Id = GCL_Clef.Clef_Id" &
      "   INNER JOIN TSF_Hote ON GCL_Pret.Hote_Id = TSF_Hote.Hote_Id" &
      " WHERE GCL_Clef.FamilleClef_Id = @p0" &
      "   AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ")" &
      " ORDER BY Porteur"
    RempliGrid(grdPorteurs, Req)

    AjusterBoutonsAjoutSuppr()
    Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Fleche)
  End Sub

  Private Sub RempliGrid(ByVal grd As TS_Grid, ByVal Req As String)
    Dim ds As New DataSet
    If Not BDD.ExecuteSelectParam(Req, "Hote", ds, _FamilleClef_Id) Then
      MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
      Exit Sub
    End If
    grd.BeginUpdate()
    grd.DataSource = ds
    grd.DataBind()
    Dim band As UltraGridBand = grd.Bands(0)
    For Each col As UltraGridColumn In band.Columns
      col.Header.Caption = rmLibelle.GetString("frmClef." & col.Key)
    Next col
    band.Columns("Hote_Id").Hidden = True
    band.Columns("Clef_Id").Hidden = True
    band.Columns("IsPorteur").Hidden = True
    band.Columns("Porteur").CellClickAction = CellClickAction.RowSelect
    grd.AutoFitStyle = AutoFitStyle.ResizeAllColumns
    grd.RowSelectors = Infragistics.Win.DefaultableBoolean.False
    grd.SelectTypeRow = SelectType.Extended
    If grd.Rows.Count > 0 Then grd.Rows(0).Selected = True
    grd.EndUpdate()
  End Sub

  ''' <summary>
  ''' Retraits d'abord (un porteur passé à gauche rend sa clé), puis prêts (un hôte passé à droite
  ''' reçoit le premier exemplaire libre). Le premier échec arrête, ce qui est déjà fait reste.
  ''' </summary>
  Private Sub UpdateAttributionsHote()
    Dim Clef_Id As Integer

    Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)
    For Each row As UltraGridRow In grdHotes.Rows
      If CBool(row.Cells("IsPorteur").Value) Then
        If Not GestClef.SupprAttributionClef(CInt(row.Cells("Hote_Id").Value), CInt(row.Cells("Clef_Id").Value)) Then GoTo Fin
      End If
    Next
    For Each row As UltraGridRow In grdPorteurs.Rows
      If Not CBool(row.Cells("IsPorteur").Value) Then
        Clef_Id = GestClef.GetFirstClefIdDispo(_FamilleClef_Id)
        If Clef_Id = -1 Then GoTo Fin
        If Not GestClef.AjoutAttributionClef(CInt(row.Cells("Hote_Id").Value), Clef_Id) Then GoTo Fin
      End If
    Next
Fin:
    Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Fleche)
  End Sub

  ''' <summary>
  ''' Déplace les lignes sélectionnées d'une liste à l'autre, cellule par cellule (mêmes colonnes).
  ''' </summary>
  Private Sub DeplacerHotes(ByVal Source As TS_Grid, ByVal Dest As TS_Grid)
    Dim DestRow As UltraGridRow

    If Source.Selected.Rows.Count > 0 Then
      Dest.Selected.Rows.Clear()
      For Ligne As Integer = Source.Selected.Rows.Count - 1 To 0 Step -1
        DestRow = Dest.Bands(0).AddNew
        For Col As Integer = 0 To DestRow.Cells.Count - 1
          DestRow.Cells(Col).Value = Source.Selected.Rows(Ligne).Cells(Col).Value
        Next
        DestRow.Selected = True
        Source.Selected.Rows(Ligne).Delete(False)
      Next Ligne
      AjusterBoutonsAjoutSuppr()
    End If
  End Sub

  Private Sub AjusterBoutonsAjoutSuppr()
    cmdAjouter.Enabled = grdHotes.Rows.Count > 0
    cmdSupprimer.Enabled = grdPorteurs.Rows.Count > 0
  End Sub

#End Region
End Class
