Imports VELRELIA.Global
Imports VELRELIA.ControlsLook

''' <summary>
''' Sélection de plusieurs hôtes (pour propager une configuration, ajouter des membres...) :
''' les hôtes des établissements que l'utilisateur voit (ou de Etab_Id), restreints par type,
''' par mode (selMode, dont ValeurDisabled écarte des modes) et par le début du nom, sont cochés
''' un à un ou tous ensemble ; OK rend leurs identifiants dans Valeur (« 12,40,57 »). Les fiches
''' bloquées, cachées et supprimées ne sont proposées que si FiltreFicheBloque, FiltreFicheCache
''' ou FiltreFicheSupprime le permet.
''' </summary>
Public Class frmHoteSelect
    Inherits PopupTS

    Private _Etab_Id As Integer = 0
    Private _FiltreFicheBloque As Boolean = False
    Private _FiltreFicheCache As Boolean = False
    Private _FiltreFicheSupprime As Boolean = False
    Private dtHote As DataTable
    Private bValidation As Boolean

    Friend WithEvents cboEtab As ComboBox
    Friend WithEvents selTypeHote As TS_SelectChkOpt
    Public WithEvents selMode As TS_SelectChkOpt
    Friend WithEvents txtNom As TextBox
    Friend WithEvents grdHote As DataGridView
    Friend WithEvents cmdTout As Button
    Friend WithEvents cmdAucun As Button
    Friend WithEvents cmdOk As Button
    Friend WithEvents cmdAnnuler As Button
    Private lblNbSelect As Label

    Public Sub New()
        MyBase.New()
        cboEtab = New ComboBox
        selTypeHote = New TS_SelectChkOpt
        selMode = New TS_SelectChkOpt
        txtNom = New TextBox
        grdHote = New DataGridView
        cmdTout = New Button
        cmdAucun = New Button
        cmdOk = New Button
        cmdAnnuler = New Button
        lblNbSelect = New Label
        Me.SuspendLayout()
        Me.Controls.Add(New Label With {.Text = "Etablissement", .Location = New Point(12, 10), .Size = New Size(90, 16)})
        cboEtab.DropDownStyle = ComboBoxStyle.DropDownList
        cboEtab.Location = New Point(104, 7)
        cboEtab.Size = New Size(200, 21)
        Me.Controls.Add(New Label With {.Text = "Nom", .Location = New Point(320, 10), .Size = New Size(40, 16)})
        txtNom.Location = New Point(362, 7)
        txtNom.Size = New Size(150, 20)
        selTypeHote.TypeSelection = TS_SelectChkOpt.Selection.Hote
        selTypeHote.StyleControl = TS_SelectChkOpt.Style.StyleCheck
        selTypeHote.Location = New Point(12, 34)
        selTypeHote.Size = New Size(290, 26)
        selMode.TypeSelection = TS_SelectChkOpt.Selection.Mode
        selMode.StyleControl = TS_SelectChkOpt.Style.StyleCheck
        selMode.Location = New Point(320, 34)
        selMode.Size = New Size(290, 26)
        grdHote.AllowUserToAddRows = False
        grdHote.AllowUserToDeleteRows = False
        grdHote.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        grdHote.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        grdHote.Location = New Point(12, 66)
        grdHote.RowHeadersVisible = False
        grdHote.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        grdHote.Size = New Size(600, 300)
        cmdTout.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        cmdTout.Location = New Point(12, 374)
        cmdTout.Size = New Size(100, 26)
        cmdTout.Text = "Tout cocher"
        cmdAucun.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        cmdAucun.Location = New Point(118, 374)
        cmdAucun.Size = New Size(100, 26)
        cmdAucun.Text = "Tout décocher"
        lblNbSelect.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        lblNbSelect.Location = New Point(228, 380)
        lblNbSelect.Size = New Size(180, 16)
        cmdOk.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        cmdOk.Location = New Point(440, 374)
        cmdOk.Size = New Size(80, 26)
        cmdOk.Text = "OK"
        cmdAnnuler.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        cmdAnnuler.DialogResult = DialogResult.Cancel
        cmdAnnuler.Location = New Point(532, 374)
        cmdAnnuler.Size = New Size(80, 26)
        cmdAnnuler.Text = "Annuler"
        Me.ClientSize = New Size(624, 410)
        Me.Controls.AddRange(New Control() {cboEtab, txtNom, selTypeHote, selMode, grdHote, cmdTout, cmdAucun, lblNbSelect, cmdOk, cmdAnnuler})
        Me.CancelButton = cmdAnnuler
        Me.FormBorderStyle = FormBorderStyle.Sizable
        Me.Text = "Sélection"
        Me.Titre = "Sélection de l'hôte"
        Me.ResumeLayout(False)
    End Sub

#Region " Propriétés "

    ''' <summary>L'établissement des hôtes proposés (0 : tous ceux que l'utilisateur voit).</summary>
    Public Property Etab_Id() As Integer
        Get
            Return _Etab_Id
        End Get
        Set(ByVal value As Integer)
            _Etab_Id = value
        End Set
    End Property

    ''' <summary>Les fiches bloquées sont proposées aussi.</summary>
    Public Property FiltreFicheBloque() As Boolean
        Get
            Return _FiltreFicheBloque
        End Get
        Set(ByVal value As Boolean)
            _FiltreFicheBloque = value
        End Set
    End Property

    ''' <summary>Les fiches cachées sont proposées aussi.</summary>
    Public Property FiltreFicheCache() As Boolean
        Get
            Return _FiltreFicheCache
        End Get
        Set(ByVal value As Boolean)
            _FiltreFicheCache = value
        End Set
    End Property

    ''' <summary>Les fiches supprimées sont proposées aussi.</summary>
    Public Property FiltreFicheSupprime() As Boolean
        Get
            Return _FiltreFicheSupprime
        End Get
        Set(ByVal value As Boolean)
            _FiltreFicheSupprime = value
        End Set
    End Property

    ''' <summary>L'application pour laquelle on choisit les hôtes (l'opposition de TSGlobal.frmHoteOpposition).</summary>
    Public Property Appli As Integer

    ''' <summary>Les identifiants des hôtes cochés, séparés par des virgules.</summary>
    Public ReadOnly Property Valeur() As String
        Get
            If dtHote Is Nothing Then Return ""
            Return String.Join(",", dtHote.Select("Selection = True").Select(Function(r) CInt(r("Hote_Id")).ToString))
        End Get
    End Property

#End Region

#Region " Méthodes "

    ' Les hôtes des établissements que l'utilisateur voit, sans les fiches que les filtres
    ' écartent.
    Private Function ChargerHotes() As Boolean
        Dim ds As New DataSet
        Dim Requete As String = "SELECT TSF_Hote.Hote_Id, TSF_Hote.Etab_Id, TSF_Hote.Hote_EleCom, TSF_Hote.Hote_Mode, " & _
            "COALESCE(TSF_Hote.Hote_Fiche_Bloque, False), COALESCE(TSF_Hote.Hote_Cache, False), COALESCE(TSF_Hote.Hote_Supprime, False), " & _
            "TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, TSF_Division.Division_DivCod " & _
            "FROM TSF_Hote LEFT JOIN TSF_Division ON TSF_Division.Division_Id = TSF_Hote.Division_Id"
        If Not Variables.BDD.ExecuteSelect(Requete, "Hote", ds) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        Dim t As DataTable = ds.Tables("Hote")
        ' PostgreSQL rend les noms en minuscules : la liste les montre comme ils sont écrits.
        Dim Noms As String() = {"Hote_Id", "Etab_Id", "Hote_EleCom", "Hote_Mode", "Bloque", "Cache", "Supprime", "Nom", "Prénom", "Division"}
        For i As Integer = 0 To Noms.Length - 1
            t.Columns(i).ColumnName = Noms(i)
        Next
        Dim Autorises As String() = Autorisation.GetListEtab().Split(","c).Select(Function(s) s.Trim).ToArray
        For Each r As DataRow In t.Select()
            If Not Autorises.Contains(CInt(r("Etab_Id")).ToString) _
               OrElse (CBool(r("Bloque")) AndAlso Not _FiltreFicheBloque) _
               OrElse (CBool(r("Cache")) AndAlso Not _FiltreFicheCache) _
               OrElse (CBool(r("Supprime")) AndAlso Not _FiltreFicheSupprime) Then r.Delete()
        Next
        t.AcceptChanges()
        t.Columns.Add("Selection", GetType(Boolean)).DefaultValue = False
        For Each r As DataRow In t.Rows
            r("Selection") = False
        Next
        t.Columns("Selection").SetOrdinal(0)
        dtHote = t
        Return True
    End Function

    ' La liste restreinte par l'établissement, les types et modes cochés et le début du nom.
    Private Sub Filtrer()
        If grdHote.DataSource Is Nothing OrElse cboEtab.SelectedItem Is Nothing Then Exit Sub
        Dim Filtre As New List(Of String)
        Dim Etab As Integer = CInt(CType(cboEtab.SelectedItem, KeyValuePair(Of Integer, String)).Key)
        If Etab <> 0 Then Filtre.Add("Etab_Id = " & Etab)
        If selTypeHote.Valeur.Trim <> "" Then Filtre.Add("Hote_EleCom IN (" & Entiers(selTypeHote.Valeur) & ")")
        If selMode.Valeur.Trim <> "" Then Filtre.Add("Hote_Mode IN (" & Entiers(selMode.Valeur) & ")")
        ' Les modes écartés par l'appelant ne sont jamais proposés.
        If selMode.ValeurDisabled.Trim <> "" Then Filtre.Add("Hote_Mode NOT IN (" & Entiers(selMode.ValeurDisabled) & ")")
        If txtNom.Text.Trim <> "" Then Filtre.Add("Nom LIKE '" & txtNom.Text.Trim.Replace("'", "''").Replace("*", "[*]").Replace("%", "[%]") & "*'")
        CType(grdHote.DataSource, DataView).RowFilter = String.Join(" AND ", Filtre)
    End Sub

    ' Une liste d'entiers lue d'une liste de valeurs (« 0, 2 »), pour le filtre de la liste.
    Private Shared Function Entiers(ByVal Liste As String) As String
        Return String.Join(",", Liste.Split(","c).Where(Function(s) s.Trim <> "").Select(Function(s) CInt(s.Trim).ToString))
    End Function

    ' Les coches saisies dans la liste passent dans la table des hôtes.
    Private Sub ValiderSaisie()
        grdHote.EndEdit()
        If Not grdHote.DataSource Is Nothing Then Me.BindingContext(grdHote.DataSource).EndCurrentEdit()
    End Sub

    Private Sub Cocher(ByVal Valeur As Boolean)
        ValiderSaisie()
        For Each v As DataRowView In CType(grdHote.DataSource, DataView)
            v("Selection") = Valeur
        Next
        AfficherNbSelect()
    End Sub

    Private Sub AfficherNbSelect()
        Dim n As Integer = dtHote.Select("Selection = True").Length
        lblNbSelect.Text = n & " hôte" & IIf(n > 1, "s", "") & " sélectionné" & IIf(n > 1, "s", "")
    End Sub

#End Region

#Region " Evènements "

    Private Sub frmHoteSelect_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        If Not ChargerHotes() Then Exit Sub
        Dim Etabs As New List(Of KeyValuePair(Of Integer, String))
        Etabs.Add(New KeyValuePair(Of Integer, String)(0, "Tous"))
        Dim ds As New DataSet
        If Variables.BDD.ExecuteSelect("SELECT Etab_Id, Etab_Nom FROM TSF_Etab ORDER BY Etab_Nom", "Etab", ds) Then
            Dim Autorises As String() = Autorisation.GetListEtab().Split(","c).Select(Function(s) s.Trim).ToArray
            For Each r As DataRow In ds.Tables("Etab").Rows
                If Autorises.Contains(CInt(r(0)).ToString) Then Etabs.Add(New KeyValuePair(Of Integer, String)(CInt(r(0)), CStr(r(1))))
            Next
        End If
        cboEtab.DisplayMember = "Value"
        cboEtab.DataSource = Etabs
        cboEtab.SelectedIndex = Math.Max(0, Etabs.FindIndex(Function(p) p.Key = _Etab_Id))
        Dim vue As New DataView(dtHote)
        vue.Sort = "Nom, Prénom"
        grdHote.DataSource = vue
        For Each col As String In New String() {"Hote_Id", "Etab_Id", "Hote_EleCom", "Hote_Mode", "Bloque", "Cache", "Supprime"}
            grdHote.Columns(col).Visible = False
        Next
        For Each col As DataGridViewColumn In grdHote.Columns
            col.ReadOnly = col.Name <> "Selection"
        Next
        grdHote.Columns("Selection").HeaderText = ""
        grdHote.Columns("Selection").FillWeight = 20
        Filtrer()
        AfficherNbSelect()
    End Sub

    Private Sub Filtre_Changed(ByVal sender As Object, ByVal e As EventArgs) Handles cboEtab.SelectedIndexChanged, txtNom.TextChanged
        Filtrer()
    End Sub

    Private Sub sel_ValueChange() Handles selTypeHote.ValueChange, selMode.ValueChange
        Filtrer()
    End Sub

    Private Sub grdHote_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As EventArgs) Handles grdHote.CurrentCellDirtyStateChanged
        If grdHote.IsCurrentCellDirty Then grdHote.CommitEdit(DataGridViewDataErrorContexts.Commit)
    End Sub

    Private Sub grdHote_CellValueChanged(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles grdHote.CellValueChanged
        ' Mono's EndEdit sets the clicked box's value again: the change that it raises is not validated again.
        If dtHote Is Nothing OrElse bValidation Then Exit Sub
        bValidation = True
        ValiderSaisie()
        bValidation = False
        AfficherNbSelect()
    End Sub

    Private Sub cmdTout_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdTout.Click
        Cocher(True)
    End Sub

    Private Sub cmdAucun_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAucun.Click
        Cocher(False)
    End Sub

    Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOk.Click
        ValiderSaisie()
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

#End Region

End Class
