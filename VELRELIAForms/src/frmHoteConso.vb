Imports VELRELIA.Global

''' <summary>
''' Saisie d'une vente d'articles (articles à vendre, ART_Article) : la date, les quantités des
''' articles (ListeArticles, les seuls vendus), leur total (Montant, en centimes), le nombre de
''' ventes (Nombre) et le détail ; l'encaissement en même temps (EncaisserEnMemeTemps) par un
''' moyen de paiement de l'établissement (CompteDebit_Id, InfoEncaiss). Avec DebitMultiple, les
''' hôtes sont choisis (frmHoteSelect, rendus dans Valeur) et leurs paiements peuvent n'en faire
''' qu'un (EncaisserEn1UniqueEncaissement).
''' </summary>
Public Class frmHoteConso
    Inherits PopupTS

    Private _Hote_Id As Integer = 0
    Private _Etab_Id As Integer = 0
    Private _DebitMultiple As Boolean = False
    Private _Valeur As String = ""
    Private _Date_Action As Date = Now
    Private _Nombre As Integer = 1
    Private _Detail As String = ""
    Private _Montant As Integer = 0
    Private _ListeArticles As DataTable
    Private _EncaisserEnMemeTemps As Boolean = False
    Private _EncaisserEn1UniqueEncaissement As Boolean = False
    Private _CompteDebit_Id As Integer = 0
    Private _InfoEncaiss As Journal.DetailEncaiss
    Private dtArticle As DataTable

    Friend WithEvents dtpDate As DateTimePicker
    Friend WithEvents grdArticle As DataGridView
    Friend WithEvents numNombre As NumericUpDown
    Friend WithEvents txtDetail As TextBox
    Friend WithEvents chkEncaisser As CheckBox
    Friend WithEvents cboMoyPaiement As ComboBox
    Friend WithEvents txtNumCheque As TextBox
    Friend WithEvents chkUnique As CheckBox
    Friend WithEvents cmdHotes As Button
    Friend WithEvents cmdOk As Button
    Friend WithEvents cmdAnnuler As Button
    Private lblMontant As Label
    Private lblHotes As Label

    ''' <summary>ListeArticles : les quantités d'une saisie précédente (Nothing : aucune).</summary>
    Public Sub New(ByVal ListeArticles As DataTable)
        MyBase.New()
        _ListeArticles = ListeArticles
        dtpDate = New DateTimePicker With {.Name = "dtpDate", .Format = DateTimePickerFormat.Custom, .CustomFormat = "dd/MM/yyyy HH:mm", .Size = New Size(150, 20)}
        grdArticle = New DataGridView With {.Name = "grdArticle", .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .RowHeadersVisible = False, _
                                            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill, .Size = New Size(420, 160)}
        lblMontant = New Label With {.Name = "lblMontant", .Size = New Size(200, 16)}
        numNombre = New NumericUpDown With {.Name = "numNombre", .Minimum = 1, .Maximum = 99, .Value = 1, .Size = New Size(60, 20)}
        txtDetail = New TextBox With {.Name = "txtDetail", .MaxLength = 100, .Size = New Size(300, 20)}
        chkEncaisser = New CheckBox With {.Name = "chkEncaisser", .Text = "Encaisser en même temps", .Size = New Size(200, 20)}
        cboMoyPaiement = New ComboBox With {.Name = "cboMoyPaiement", .DropDownStyle = ComboBoxStyle.DropDownList, .Enabled = False, .Size = New Size(200, 21)}
        txtNumCheque = New TextBox With {.Name = "txtNumCheque", .Enabled = False, .Size = New Size(120, 20)}
        chkUnique = New CheckBox With {.Name = "chkUnique", .Text = "Un seul encaissement pour tous les hôtes", .Enabled = False, .Size = New Size(300, 20)}
        cmdHotes = New Button With {.Name = "cmdHotes", .Text = "Choisir les hôtes...", .Size = New Size(130, 24)}
        lblHotes = New Label With {.Name = "lblHotes", .Text = "Aucun hôte sélectionné", .Size = New Size(200, 16)}
        cmdOk = New Button With {.Name = "cmdOk", .Text = "OK", .Size = New Size(80, 26), .Anchor = AnchorStyles.Bottom Or AnchorStyles.Right}
        cmdAnnuler = New Button With {.Name = "cmdAnnuler", .Text = "Annuler", .DialogResult = DialogResult.Cancel, .Size = New Size(80, 26), .Anchor = AnchorStyles.Bottom Or AnchorStyles.Right}
        Me.AcceptButton = cmdOk
        Me.CancelButton = cmdAnnuler
        Me.Text = "Vente d'articles"
        Me.Titre = "Saisie d'une vente d'articles"
    End Sub

#Region " Propriétés "

    ''' <summary>L'hôte de la vente (saisie pour un seul hôte).</summary>
    Public Property Hote_Id() As Integer
        Get
            Return _Hote_Id
        End Get
        Set(ByVal value As Integer)
            _Hote_Id = value
        End Set
    End Property

    ''' <summary>L'établissement des hôtes proposés et des moyens de paiement.</summary>
    Public Property Etab_Id() As Integer
        Get
            Return _Etab_Id
        End Get
        Set(ByVal value As Integer)
            _Etab_Id = value
        End Set
    End Property

    ''' <summary>Vente à plusieurs hôtes (choisis dans la boîte) en une fois.</summary>
    Public Property DebitMultiple() As Boolean
        Get
            Return _DebitMultiple
        End Get
        Set(ByVal value As Boolean)
            _DebitMultiple = value
        End Set
    End Property

    ''' <summary>Les identifiants des hôtes choisis, séparés par des virgules.</summary>
    Public ReadOnly Property Valeur() As String
        Get
            Return _Valeur
        End Get
    End Property

    Public ReadOnly Property Date_Action() As Date
        Get
            Return _Date_Action
        End Get
    End Property

    Public ReadOnly Property Nombre() As Integer
        Get
            Return _Nombre
        End Get
    End Property

    Public ReadOnly Property Detail() As String
        Get
            Return _Detail
        End Get
    End Property

    ''' <summary>Le total d'une vente, en centimes.</summary>
    Public ReadOnly Property Montant() As Integer
        Get
            Return _Montant
        End Get
    End Property

    ''' <summary>Les articles vendus (Nb_Article > 0), comme ArticleAVendre.SaveConsoArticleAVendre les lit.</summary>
    Public ReadOnly Property ListeArticles() As DataTable
        Get
            Return _ListeArticles
        End Get
    End Property

    Public ReadOnly Property EncaisserEnMemeTemps() As Boolean
        Get
            Return _EncaisserEnMemeTemps
        End Get
    End Property

    Public ReadOnly Property EncaisserEn1UniqueEncaissement() As Boolean
        Get
            Return _EncaisserEn1UniqueEncaissement
        End Get
    End Property

    ''' <summary>Le compte du moyen de paiement choisi.</summary>
    Public ReadOnly Property CompteDebit_Id() As Integer
        Get
            Return _CompteDebit_Id
        End Get
    End Property

    Public ReadOnly Property InfoEncaiss() As Journal.DetailEncaiss
        Get
            Return _InfoEncaiss
        End Get
    End Property

#End Region

#Region " Méthodes "

    ' Les articles à vendre, avec leurs quantités d'une saisie précédente.
    Private Sub ChargerArticles()
        Dim ds As New DataSet
        If Not Variables.BDD.ExecuteSelect("SELECT Article_Code, Article_Nom, 0::integer AS Nb_Article, Article_Prix_Revient, Article_Id, " & _
                                           "FLOAT4(Article_Prix_Vente) / 100 AS Article_Prix_Vente, TSC_Tva.Tva_Taux " & _
                                           "FROM ART_Article LEFT JOIN TSC_Tva ON ART_Article.Tva_Id = TSC_Tva.Tva_Id ORDER BY Article_Code", "Article", ds) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        dtArticle = ds.Tables("Article")
        ' PostgreSQL rend les noms en minuscules.
        Dim Noms As String() = {"Article_Code", "Article_Nom", "Nb_Article", "Article_Prix_Revient", "Article_Id", "Article_Prix_Vente", "Tva_Taux"}
        For i As Integer = 0 To Noms.Length - 1
            dtArticle.Columns(i).ColumnName = Noms(i)
        Next
        If _ListeArticles IsNot Nothing Then
            For Each r As DataRow In dtArticle.Rows
                For Each Avant As DataRow In _ListeArticles.Select("Article_Id = " & CInt(r("Article_Id")))
                    r("Nb_Article") = Avant("Nb_Article")
                Next
            Next
        End If
        grdArticle.DataSource = dtArticle
        For Each col As DataGridViewColumn In grdArticle.Columns
            col.Visible = {"Article_Code", "Article_Nom", "Nb_Article", "Article_Prix_Vente"}.Contains(col.Name)
            col.ReadOnly = col.Name <> "Nb_Article"
        Next
        grdArticle.Columns("Article_Code").HeaderText = "Code"
        grdArticle.Columns("Article_Nom").HeaderText = "Article"
        grdArticle.Columns("Nb_Article").HeaderText = "Quantité"
        grdArticle.Columns("Article_Prix_Vente").HeaderText = "Prix"
        AfficherMontant()
    End Sub

    ' Le total d'une vente : les quantités par les prix, en centimes.
    Private Function CalculMontant() As Integer
        If dtArticle Is Nothing Then Return 0
        Dim Total As Integer = 0
        For Each r As DataRow In dtArticle.Rows
            If Not IsDBNull(r("Nb_Article")) Then Total += CInt(Math.Round(CDbl(r("Article_Prix_Vente")) * 100)) * CInt(r("Nb_Article"))
        Next
        Return Total
    End Function

    Private Sub AfficherMontant()
        lblMontant.Text = "Total : " & VELRELIA.Conversion.Convert.AmountToDecimal(CalculMontant()) & " " & Variables.ConfigGeneral.Config_Monnaie
    End Sub

    ' Les moyens de paiement de l'établissement (leur compte).
    Private Sub ChargerMoyPaiement()
        Dim ds As New DataSet
        Dim Liste As New List(Of KeyValuePair(Of Integer, String))
        If Not Variables.BDD.ExecuteSelectParam("SELECT TSC_Compte.Compte_Id, Compte_Lib || ' - ' || Compte_Cpt_Affect FROM TSC_MoyPaiement " & _
                                                "INNER JOIN TSC_Compte ON TSC_MoyPaiement.Compte_Id = TSC_Compte.Compte_Id " & _
                                                "WHERE EXISTS (SELECT 1 FROM TSC_CompteEtab WHERE TSC_CompteEtab.Compte_Id = TSC_Compte.Compte_Id AND TSC_CompteEtab.Etab_Id = @p0) " & _
                                                "ORDER BY Compte_Cpt_Affect", "MoyPaiement", ds, _Etab_Id) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            For Each r As DataRow In ds.Tables("MoyPaiement").Rows
                Liste.Add(New KeyValuePair(Of Integer, String)(CInt(r(0)), CStr(r(1))))
            Next
        End If
        cboMoyPaiement.DisplayMember = "Value"
        For Each p As KeyValuePair(Of Integer, String) In Liste
            cboMoyPaiement.Items.Add(p)
        Next
    End Sub

    ' Place une ligne (libellé, contrôles) sous les précédentes.
    Private Function AjouterLigne(ByVal Haut As Integer, ByVal Libelle As String, ByVal ParamArray Controles() As Control) As Integer
        Me.Controls.Add(New Label With {.Text = Libelle, .Location = New Point(12, Haut + 3), .Size = New Size(120, 16)})
        Dim x As Integer = 136
        For Each c As Control In Controles
            c.Location = New Point(x, Haut)
            Me.Controls.Add(c)
            x += c.Width + 4
        Next
        Return Haut + Controles.Max(Function(c) c.Height) + 8
    End Function

#End Region

#Region " Evènements "

    ' La boîte est construite pour la saisie de l'appelant avant que le bandeau ne soit placé.
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        Me.SuspendLayout()
        dtpDate.Value = _Date_Action
        Dim Haut As Integer = 12
        Haut = AjouterLigne(Haut, "Date", dtpDate)
        Haut = AjouterLigne(Haut, "Articles", grdArticle)
        Haut = AjouterLigne(Haut, "", lblMontant)
        Haut = AjouterLigne(Haut, "Nombre de ventes", numNombre)
        Haut = AjouterLigne(Haut, "Détail", txtDetail)
        Haut = AjouterLigne(Haut, "", chkEncaisser)
        Haut = AjouterLigne(Haut, "Moyen de paiement", cboMoyPaiement)
        Haut = AjouterLigne(Haut, "N° de chèque", txtNumCheque)
        If _DebitMultiple Then
            Haut = AjouterLigne(Haut, "", chkUnique)
            Haut = AjouterLigne(Haut, "Hôtes", cmdHotes, lblHotes)
        End If
        Dim Largeur As Integer = Math.Max(400, Me.Controls.Cast(Of Control).Max(Function(c) c.Right) + 12)
        cmdAnnuler.Location = New Point(Largeur - 92, Haut + 4)
        cmdOk.Location = New Point(cmdAnnuler.Left - 88, Haut + 4)
        Me.Controls.AddRange(New Control() {cmdOk, cmdAnnuler})
        Me.ClientSize = New Size(Largeur, cmdOk.Bottom + 12)
        Me.ResumeLayout(True)
        ' La liste se lie aux articles une fois sur la boîte.
        ChargerArticles()
        ChargerMoyPaiement()
        MyBase.OnLoad(e)
    End Sub

    Private Sub grdArticle_CellValueChanged(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles grdArticle.CellValueChanged
        AfficherMontant()
    End Sub

    Private Sub chkEncaisser_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkEncaisser.CheckedChanged
        cboMoyPaiement.Enabled = chkEncaisser.Checked
        txtNumCheque.Enabled = chkEncaisser.Checked
        chkUnique.Enabled = chkEncaisser.Checked
    End Sub

    Private Sub cmdHotes_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdHotes.Click
        Using Selection As New frmHoteSelect
            Selection.Etab_Id = _Etab_Id
            If Selection.ShowDialog(Me) = DialogResult.OK Then
                _Valeur = Selection.Valeur
                Dim n As Integer = _Valeur.Split(","c).Where(Function(s) s.Trim <> "").Count
                lblHotes.Text = IIf(n = 0, "Aucun hôte sélectionné", n & " hôte" & IIf(n > 1, "s", "") & " sélectionné" & IIf(n > 1, "s", ""))
            End If
        End Using
    End Sub

    Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOk.Click
        grdArticle.EndEdit()
        If dtArticle IsNot Nothing Then Me.BindingContext(dtArticle).EndCurrentEdit()
        ' Un encaissement se fait sur un moyen de paiement.
        If chkEncaisser.Checked AndAlso cboMoyPaiement.SelectedItem Is Nothing Then
            MessageBox.Show("Choisissez le moyen de paiement de l'encaissement.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        _Date_Action = dtpDate.Value
        _Nombre = CInt(numNombre.Value)
        _Detail = txtDetail.Text.Trim
        _Montant = CalculMontant()
        _ListeArticles = If(dtArticle Is Nothing, New DataTable, dtArticle.Copy)
        For i As Integer = _ListeArticles.Rows.Count - 1 To 0 Step -1
            If IsDBNull(_ListeArticles.Rows(i)("Nb_Article")) OrElse CInt(_ListeArticles.Rows(i)("Nb_Article")) <= 0 Then _ListeArticles.Rows.RemoveAt(i)
        Next
        _ListeArticles.AcceptChanges()
        _EncaisserEnMemeTemps = chkEncaisser.Checked
        _EncaisserEn1UniqueEncaissement = chkEncaisser.Checked AndAlso chkUnique.Checked
        If _EncaisserEnMemeTemps Then
            _CompteDebit_Id = CType(cboMoyPaiement.SelectedItem, KeyValuePair(Of Integer, String)).Key
            _InfoEncaiss = New Journal.DetailEncaiss
            _InfoEncaiss.MoyPaiement_Lib = cboMoyPaiement.Text
            _InfoEncaiss.Num_Cheque = txtNumCheque.Text.Trim
            _InfoEncaiss.Detail_Vente = _Detail
            _InfoEncaiss.Date_Heure = _Date_Action
        End If
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

#End Region

End Class
