Imports VELRELIA.Global

''' <summary>
''' Cartes des hôtes (072 Spécial > Attribution des cartes, RAZ des cartes) : la liste des hôtes
''' non supprimés avec leur numéro de carte. En attribution, le numéro saisi (ou lu par le lecteur
''' clavier) est enregistré avec sa valeur codée (Codage.CoderCarte, selon l'établissement) ; en
''' RAZ, les cartes des lignes choisies sont remises à zéro, comme le fait la suppression d'une fiche.
''' </summary>
Public Class frmCarte
    Inherits VELRELIA.Forms.FormTS

    Private _RazCarte As Boolean = False

    Friend grdCarte As New DataGridView With {.Dock = DockStyle.Fill, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, _
                                              .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .Name = "grdCarte"}
    Friend WithEvents cmdValider As New Button With {.Dock = DockStyle.Right, .Width = 220, .Name = "cmdValider"}
    Private pnlBas As New Panel With {.Dock = DockStyle.Bottom, .Height = 30}

    Public Sub New()
        MyBase.New()
        Me.Name = "frmCarte"
        pnlBas.Controls.Add(cmdValider)
        pnlForm.Controls.Add(grdCarte)
        pnlForm.Controls.Add(pnlBas)
        AfficheMode()
    End Sub

    Public Overrides Sub ChargeFeuille()
        _RazCarte = False
        AfficheMode()
        ' Montrée d'abord : sous Mono, la grille refait ses colonnes en se créant, et Actualiser
        ' cache ensuite celles des identifiants.
        MyBase.ChargeFeuille()
        Actualiser()
    End Sub

    Public Sub AfficheRazCarte()
        _RazCarte = True
        AfficheMode()
        Actualiser()
    End Sub

    Private Sub AfficheMode()
        Me.Text = IIf(_RazCarte, "Remise à zéro des cartes", "Attribution des cartes")
        cmdValider.Text = IIf(_RazCarte, "Remettre à zéro la sélection", "Enregistrer les cartes")
    End Sub

    ''' <summary>
    ''' Hôtes non supprimés ; en RAZ, seulement ceux qui ont une carte. Les noms de colonnes sont entre
    ''' guillemets : PostgreSQL les rendrait en minuscules, et la grille les cherche à la casse près sous Mono.
    ''' </summary>
    Public Shared Function GetListeCarte(ByVal bAvecCarteSeulement As Boolean) As DataTable
        Dim ds As New DataSet
        Dim sql As String = "SELECT TSF_Hote.Hote_Id AS ""Hote_Id"", TSF_Hote.Etab_Id AS ""Etab_Id"", Hote_EleNom AS ""Nom"", Hote_ElePre AS ""Prénom"", Division_DivCod AS ""Division"", Hote_Carte AS ""Carte"" " & _
                            " FROM TSF_Hote LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id " & _
                            " WHERE NOT TSF_Hote.Hote_Supprime"
        If bAvecCarteSeulement Then sql &= " AND COALESCE(Hote_Carte, 0) <> 0"
        sql &= " ORDER BY Hote_EleNom, Hote_ElePre"
        If Not Variables.BDD.ExecuteSelectParam(sql, "Carte", ds) Then Return Nothing
        Return ds.Tables("Carte")
    End Function

    ''' <summary>Enregistre la carte d'un hôte et sa valeur codée (0 : remise à zéro).</summary>
    Public Shared Function SetCarte(ByVal Hote_Id As Integer, ByVal Etab_Id As Integer, ByVal Carte As Integer) As Boolean
        Dim Codee As Integer = 0
        If Carte <> 0 Then Codee = CInt(VELRELIA.Passe.Codage.CoderCarte(CStr(Carte), Etab_Id))
        Return Variables.BDD.ExecuteCommandParam("UPDATE TSF_Hote SET Hote_Carte = @p0, Hote_Carte_Codee = @p1 WHERE Hote_Id = @p2", Carte, Codee, Hote_Id)
    End Function

    Public Overrides Sub Actualiser()
        Dim dt As DataTable = GetListeCarte(_RazCarte)
        If dt Is Nothing Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        dt.AcceptChanges()
        grdCarte.DataSource = dt
        grdCarte.Columns("Hote_Id").Visible = False
        grdCarte.Columns("Etab_Id").Visible = False
        For Each col As DataGridViewColumn In grdCarte.Columns
            col.ReadOnly = _RazCarte OrElse col.Name <> "Carte"
        Next
    End Sub

    Private Sub cmdValider_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdValider.Click
        grdCarte.EndEdit()
        Dim dt As DataTable = CType(grdCarte.DataSource, DataTable)
        If dt Is Nothing Then Exit Sub
        ' La ligne en cours d'édition (la dernière saisie) est validée dans sa table.
        BindingContext(dt).EndCurrentEdit()
        Dim nb As Integer = 0
        If _RazCarte Then
            If grdCarte.SelectedRows.Count = 0 OrElse MessageBox.Show("Remettre à zéro la carte de " & grdCarte.SelectedRows.Count & " hôte(s) ?", _
                                                                   Application.ProductName, MessageBoxButtons.YesNo) <> DialogResult.Yes Then Exit Sub
            For Each r As DataGridViewRow In grdCarte.SelectedRows
                Dim row As DataRow = CType(r.DataBoundItem, DataRowView).Row
                If SetCarte(CInt(row("Hote_Id")), CInt(row("Etab_Id")), 0) Then nb += 1
            Next
            SetEvenSoft(Acte.TS_Hote_Modif_Carte, "Remise à zéro de " & nb & " carte(s)")
        Else
            For Each row As DataRow In dt.Rows
                If row.RowState = DataRowState.Modified Then
                    Dim Carte As Integer = If(IsDBNull(row("Carte")), 0, CInt(row("Carte")))
                    If SetCarte(CInt(row("Hote_Id")), CInt(row("Etab_Id")), Carte) Then nb += 1
                End If
            Next
            SetEvenSoft(Acte.TS_Hote_Modif_Carte, "Attribution de " & nb & " carte(s)")
        End If
        MessageBox.Show(nb & " carte(s) enregistrée(s).", Application.ProductName, MessageBoxButtons.OK)
        Actualiser()
    End Sub

End Class
