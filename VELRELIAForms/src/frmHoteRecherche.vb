Imports VELRELIA.Global

''' <summary>Ce que la recherche d'un hôte rend à son appelant.</summary>
Public Enum HoteRechercheReponse
    Hote = 0
    Responsable = 1
    Specification = 2
    RechercheRapide = 3
    ValeurPrecedente = 4
    HoteRechercheReponse_Entete = 5
End Enum

''' <summary>
''' Recherche d'un hôte : par son nom, son prénom, sa division ou sa carte (Rechercher), ou dans
''' la liste des hôtes (Lister), restreinte au type d'hôte (Hote_EleCom), aux établissements que
''' l'utilisateur peut voir et au filtre de l'appelant (WhereValue). OK rend l'hôte choisi
''' (Hote_Id, Etab_Id, Hote_EleCom) ; Reponse dit quelle réponse l'appelant reçoit (SelectBand),
''' ou ValeurPrecedente quand l'utilisateur revient à l'hôte choisi la fois précédente.
''' </summary>
Public Class frmHoteRecherche
    Inherits PopupTS

    Private Shared _Precedent As DataRow = Nothing

    Private _Hote_Id As Integer = -1
    Private _Etab_Id As Integer = 0
    Private _Hote_EleCom As TypeHote = TypeHote.Vide
    Private _WhereValue As String = ""
    Private _Ordre As OrdreTri = OrdreTri.ASC
    Private _SelectBand As HoteRechercheReponse = HoteRechercheReponse.Hote
    Private _Reponse As HoteRechercheReponse = HoteRechercheReponse.Hote
    Private _Focus As TriHote = TriHote.Nom
    Private dtHote As DataTable

    Friend WithEvents txtNom As TextBox
    Friend WithEvents txtPrenom As TextBox
    Friend WithEvents txtDivision As TextBox
    Friend WithEvents txtCarte As TextBox
    Friend WithEvents cboTri As ComboBox
    Friend WithEvents grdHote As DataGridView
    Friend WithEvents cmdRechercher As Button
    Friend WithEvents cmdLister As Button
    Friend WithEvents cmdPrecedent As Button
    Friend WithEvents cmdOk As Button
    Friend WithEvents cmdAnnuler As Button

    Public Sub New()
        MyBase.New()
        txtNom = New TextBox
        txtPrenom = New TextBox
        txtDivision = New TextBox
        txtCarte = New TextBox
        cboTri = New ComboBox
        grdHote = New DataGridView
        cmdRechercher = New Button
        cmdLister = New Button
        cmdPrecedent = New Button
        cmdOk = New Button
        cmdAnnuler = New Button
        Me.SuspendLayout()
        Dim x As Integer = 12
        For Each c As KeyValuePair(Of String, TextBox) In New KeyValuePair(Of String, TextBox)() { _
                New KeyValuePair(Of String, TextBox)("Nom", txtNom), New KeyValuePair(Of String, TextBox)("Prénom", txtPrenom), _
                New KeyValuePair(Of String, TextBox)("Division", txtDivision), New KeyValuePair(Of String, TextBox)("Carte", txtCarte)}
            Me.Controls.Add(New Label With {.Text = c.Key, .Location = New Point(x, 8), .Size = New Size(110, 16)})
            c.Value.Location = New Point(x, 26)
            c.Value.Size = New Size(110, 20)
            Me.Controls.Add(c.Value)
            x += 118
        Next
        Me.Controls.Add(New Label With {.Text = "Tri", .Location = New Point(x, 8), .Size = New Size(100, 16)})
        cboTri.DropDownStyle = ComboBoxStyle.DropDownList
        cboTri.Location = New Point(x, 26)
        cboTri.Size = New Size(100, 21)
        cboTri.Items.AddRange(New Object() {"Nom", "Prénom", "Division", "Carte"})
        cboTri.SelectedIndex = 0
        cmdRechercher.Location = New Point(12, 54)
        cmdRechercher.Size = New Size(100, 26)
        cmdRechercher.Text = "&Rechercher"
        cmdLister.Location = New Point(118, 54)
        cmdLister.Size = New Size(100, 26)
        cmdLister.Text = "&Lister"
        cmdPrecedent.Location = New Point(224, 54)
        cmdPrecedent.Size = New Size(130, 26)
        cmdPrecedent.Text = "Fiche &précédente"
        cmdPrecedent.Visible = False
        grdHote.AllowUserToAddRows = False
        grdHote.AllowUserToDeleteRows = False
        grdHote.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        grdHote.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        grdHote.Location = New Point(12, 88)
        grdHote.MultiSelect = False
        grdHote.ReadOnly = True
        grdHote.RowHeadersVisible = False
        grdHote.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        grdHote.Size = New Size(570, 260)
        cmdOk.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        cmdOk.Enabled = False
        cmdOk.Location = New Point(410, 356)
        cmdOk.Size = New Size(80, 26)
        cmdOk.Text = "OK"
        cmdAnnuler.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        cmdAnnuler.DialogResult = DialogResult.Cancel
        cmdAnnuler.Location = New Point(502, 356)
        cmdAnnuler.Size = New Size(80, 26)
        cmdAnnuler.Text = "Annuler"
        Me.ClientSize = New Size(594, 392)
        Me.Controls.AddRange(New Control() {cboTri, cmdRechercher, cmdLister, cmdPrecedent, grdHote, cmdOk, cmdAnnuler})
        Me.AcceptButton = cmdRechercher
        Me.CancelButton = cmdAnnuler
        Me.FormBorderStyle = FormBorderStyle.Sizable
        Me.Text = "Recherche"
        Me.Titre = "Recherche d'un hôte"
        Me.ResumeLayout(False)
    End Sub

#Region " Propriétés "

    ''' <summary>L'hôte choisi (-1 sans choix).</summary>
    Public ReadOnly Property Hote_Id() As Integer
        Get
            Return _Hote_Id
        End Get
    End Property

    ''' <summary>L'établissement de l'hôte choisi.</summary>
    Public ReadOnly Property Etab_Id() As Integer
        Get
            Return _Etab_Id
        End Get
    End Property

    ''' <summary>Le type des hôtes cherchés (Vide : tous) ; après OK, le type de l'hôte choisi.</summary>
    Public Property Hote_EleCom() As TypeHote
        Get
            Return _Hote_EleCom
        End Get
        Set(ByVal value As TypeHote)
            _Hote_EleCom = value
        End Set
    End Property

    ''' <summary>Restriction de l'appelant, ajoutée telle quelle à la requête (« AND ... »).</summary>
    Public Property WhereValue() As String
        Get
            Return _WhereValue
        End Get
        Set(ByVal value As String)
            _WhereValue = IIf(value Is Nothing, "", value)
        End Set
    End Property

    ''' <summary>Le tri de la liste, que l'utilisateur peut changer.</summary>
    Public Property Tri() As TriHote
        Get
            Select Case cboTri.SelectedIndex
                Case 1 : Return TriHote.Prenom
                Case 2 : Return TriHote.Division
                Case 3 : Return TriHote.Carte
                Case Else : Return TriHote.Nom
            End Select
        End Get
        Set(ByVal value As TriHote)
            Select Case value
                Case TriHote.Prenom : cboTri.SelectedIndex = 1
                Case TriHote.Division : cboTri.SelectedIndex = 2
                Case TriHote.Carte, TriHote.Hote_Carte : cboTri.SelectedIndex = 3
                Case Else : cboTri.SelectedIndex = 0
            End Select
        End Set
    End Property

    Public Property Ordre() As OrdreTri
        Get
            Return _Ordre
        End Get
        Set(ByVal value As OrdreTri)
            _Ordre = value
        End Set
    End Property

    Public Property ListerVisible() As Boolean
        Get
            Return cmdLister.Visible
        End Get
        Set(ByVal value As Boolean)
            cmdLister.Visible = value
        End Set
    End Property

    ''' <summary>Montre les champs et le bouton de recherche (sinon : la liste seule).</summary>
    Public Property RechercherVisible() As Boolean
        Get
            Return cmdRechercher.Visible
        End Get
        Set(ByVal value As Boolean)
            cmdRechercher.Visible = value
            For Each t As TextBox In New TextBox() {txtNom, txtPrenom, txtDivision, txtCarte}
                t.Enabled = value
            Next
        End Set
    End Property

    ''' <summary>La réponse que l'appelant attend.</summary>
    Public Property SelectBand() As HoteRechercheReponse
        Get
            Return _SelectBand
        End Get
        Set(ByVal value As HoteRechercheReponse)
            _SelectBand = value
        End Set
    End Property

    ''' <summary>La réponse rendue : SelectBand, ou ValeurPrecedente.</summary>
    Public ReadOnly Property Reponse() As HoteRechercheReponse
        Get
            Return _Reponse
        End Get
    End Property

#End Region

#Region " Méthodes "

    ''' <summary>Le champ de recherche qui a le focus à l'ouverture.</summary>
    Public Sub SetFocus(ByVal Champ As TriHote)
        _Focus = Champ
    End Sub

    ' Les hôtes non supprimés, dans la restriction de l'appelant ; les établissements et le type
    ' sont restreints sur la liste lue.
    Private Function ChargerHotes() As Boolean
        Dim ds As New DataSet
        Dim Requete As String = "SELECT TSF_Hote.Hote_Id, TSF_Hote.Etab_Id, TSF_Hote.Hote_EleCom, " & _
            "TSF_Hote.Hote_EleNom AS Nom, TSF_Hote.Hote_ElePre AS Prénom, TSF_Division.Division_DivCod AS Division, " & _
            "TSF_Hote.Hote_Carte AS Carte, TSF_Etab.Etab_Nom AS Etablissement " & _
            "FROM TSF_Hote " & _
            "LEFT JOIN TSF_Division ON TSF_Division.Division_Id = TSF_Hote.Division_Id " & _
            "LEFT JOIN TSF_Etab ON TSF_Etab.Etab_Id = TSF_Hote.Etab_Id " & _
            "WHERE NOT COALESCE(TSF_Hote.Hote_Supprime, False) " & _WhereValue
        If Not Variables.BDD.ExecuteSelect(Requete, "Hote", ds) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        ' PostgreSQL rend les noms en minuscules : la liste les montre comme ils sont écrits.
        Dim Noms As String() = {"Hote_Id", "Etab_Id", "Hote_EleCom", "Nom", "Prénom", "Division", "Carte", "Etablissement"}
        For i As Integer = 0 To Noms.Length - 1
            ds.Tables("Hote").Columns(i).ColumnName = Noms(i)
        Next
        Dim Autorises As String() = Autorisation.GetListEtab().Split(","c).Select(Function(s) s.Trim).ToArray
        For Each r As DataRow In ds.Tables("Hote").Select()
            If Not Autorises.Contains(CInt(r("Etab_Id")).ToString) OrElse _
               (_Hote_EleCom <> TypeHote.Vide AndAlso CInt(r("Hote_EleCom")) <> CInt(_Hote_EleCom)) Then r.Delete()
        Next
        ds.Tables("Hote").AcceptChanges()
        dtHote = ds.Tables("Hote")
        Return True
    End Function

    ' Montre les hôtes qui commencent par les valeurs saisies (toutes, sans valeur saisie).
    Private Sub Afficher(ByVal AvecCriteres As Boolean)
        If dtHote Is Nothing AndAlso Not ChargerHotes() Then Exit Sub
        Dim Filtre As New List(Of String)
        If AvecCriteres Then
            For Each c As KeyValuePair(Of String, TextBox) In New KeyValuePair(Of String, TextBox)() { _
                    New KeyValuePair(Of String, TextBox)("Nom", txtNom), New KeyValuePair(Of String, TextBox)("Prénom", txtPrenom), _
                    New KeyValuePair(Of String, TextBox)("Division", txtDivision), New KeyValuePair(Of String, TextBox)("Convert(Carte, 'System.String')", txtCarte)}
                If c.Value.Text.Trim <> "" Then Filtre.Add(IIf(c.Key.StartsWith("Convert"), c.Key, "[" & c.Key & "]") & " LIKE '" & Echapper(c.Value.Text.Trim) & "*'")
            Next
        End If
        Dim vue As New DataView(dtHote)
        vue.RowFilter = String.Join(" AND ", Filtre)
        vue.Sort = "[" & cboTri.Text & "]" & IIf(_Ordre = OrdreTri.DESC, " DESC", "")
        grdHote.DataSource = vue
        For Each col As String In New String() {"Hote_Id", "Etab_Id", "Hote_EleCom"}
            grdHote.Columns(col).Visible = False
        Next
        cmdOk.Enabled = grdHote.Rows.Count > 0
        If grdHote.Rows.Count > 0 Then Me.AcceptButton = cmdOk
    End Sub

    ' Les caractères spéciaux du filtre d'une DataView sont pris pour eux-mêmes.
    Private Shared Function Echapper(ByVal s As String) As String
        Dim r As New System.Text.StringBuilder
        For Each c As Char In s
            Select Case c
                Case "'"c : r.Append("''")
                Case "*"c, "%"c, "["c, "]"c : r.Append("[").Append(c).Append("]")
                Case Else : r.Append(c)
            End Select
        Next
        Return r.ToString
    End Function

    Private Sub Choisir(ByVal r As DataRow, ByVal Reponse As HoteRechercheReponse)
        _Hote_Id = CInt(r("Hote_Id"))
        _Etab_Id = CInt(r("Etab_Id"))
        _Hote_EleCom = CType(CInt(r("Hote_EleCom")), TypeHote)
        _Reponse = Reponse
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

#End Region

#Region " Evènements "

    Private Sub frmHoteRecherche_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        cmdPrecedent.Visible = _SelectBand = HoteRechercheReponse.Specification AndAlso Not _Precedent Is Nothing
        ' Sans champs de recherche, la liste est montrée tout de suite.
        If Not cmdRechercher.Visible Then Afficher(False)
    End Sub

    Private Sub frmHoteRecherche_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        Select Case _Focus
            Case TriHote.Prenom : txtPrenom.Focus()
            Case TriHote.Division : txtDivision.Focus()
            Case TriHote.Carte, TriHote.Hote_Carte : txtCarte.Focus()
            Case Else : txtNom.Focus()
        End Select
    End Sub

    Private Sub cmdRechercher_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdRechercher.Click
        Afficher(True)
    End Sub

    Private Sub cmdLister_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdLister.Click
        Afficher(False)
    End Sub

    Private Sub cboTri_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboTri.SelectedIndexChanged
        If Not grdHote.DataSource Is Nothing Then CType(grdHote.DataSource, DataView).Sort = "[" & cboTri.Text & "]" & IIf(_Ordre = OrdreTri.DESC, " DESC", "")
    End Sub

    Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOk.Click
        If grdHote.CurrentRow Is Nothing Then Exit Sub
        Dim r As DataRow = CType(grdHote.CurrentRow.DataBoundItem, DataRowView).Row
        _Precedent = r
        Choisir(r, _SelectBand)
    End Sub

    Private Sub grdHote_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles grdHote.CellDoubleClick
        If e.RowIndex >= 0 Then cmdOk.PerformClick()
    End Sub

    Private Sub cmdPrecedent_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdPrecedent.Click
        Choisir(_Precedent, HoteRechercheReponse.ValeurPrecedente)
    End Sub

#End Region

End Class
