Imports VELRELIA.Global

''' <summary>
''' Saisie manuelle d'un passage, ou d'une réservation, comme l'appelant la demande :
''' - au self (Appli_Id Self) : date, repas (Usage), borne (Borne_Num), tarif de l'hôte (Tarif_Id),
'''   nombre, montant (0 : celui du tarif), aide, détail ;
''' - à la cafétéria (les autres applications) : date, repas, borne, nombre, montant, plateau
'''   standard, aide, détail et les articles consommés (ListeArticlesCafet, Nothing sans article) ;
''' - à l'accès (Acces, TSCantine) : date, lecteur (Lecteur_Id), nombre, montant, détail ;
''' - la réservation collective (le choix des hôtes sans DebitMultiple) : repas, borne, du jour
'''   Date_Repas au jour DateFin (Nothing : le seul jour Date_Repas) les jours cochés
'''   (JoursAReserver, bit 1 le dimanche ... bit 7 le samedi), NbReservations par jour, et
'''   ReserverSurRepasNonPrevu.
''' Avec SelectHoteVisible, les hôtes sont choisis (frmHoteSelect) et rendus dans Valeur
''' (« 12,40 ») ; sinon la saisie vaut pour l'hôte Hote_Id de l'appelant.
''' </summary>
Public Class frmHotePassage
    Inherits PopupTS

    ' Les saisies que la boîte sait faire, d'après ce que l'appelant a donné.
    Private Enum TypeSaisie
        Self
        Cafeteria
        Acces
        Reservation
    End Enum

    Private _Hote_Id As Integer = 0
    Private _Hote_Mode As Mode = Mode.Argent
    Private _Appli_Id As Appli = Appli.Self
    Private _Etab_Id As Integer = 0
    Private _DebitMultiple As Boolean = False
    Private _SelectHoteVisible As Boolean = True
    Private _Date_Action As Date = Now
    Private _Usage As Usage = Usage.Tous
    Private _Borne As Integer = 0
    Private _Tarif_Id As Integer = 0
    Private _Lecteur As Integer = 0
    Private _Montant As Integer = 0
    Private _Nombre As Integer = 1
    Private _Detail As String = ""
    Private _PltStd As Boolean = False
    Private _Aide As Boolean = False
    Private _ListeArticlesCafet As DataTable = Nothing
    Private _Valeur As String = ""
    Private _Date_Repas As Date = Today
    Private _DateFin As Date = Nothing
    Private _JoursAReserver As Integer = 127
    Private _NbReservations As Integer = 1
    Private _ReserverSurRepasNonPrevu As Boolean = False
    Private dtArticle As DataTable

    Friend WithEvents dtpDate As DateTimePicker
    Friend WithEvents cboUsage As ComboBox
    Friend WithEvents cboBorne As ComboBox
    Friend WithEvents cboTarif As ComboBox
    Friend WithEvents cboLecteur As ComboBox
    Friend WithEvents numNombre As NumericUpDown
    Friend WithEvents numMontant As NumericUpDown
    Friend WithEvents chkPltStd As CheckBox
    Friend WithEvents chkAide As CheckBox
    Friend WithEvents txtDetail As TextBox
    Friend WithEvents grdArticle As DataGridView
    Friend WithEvents dtpDateRepas As DateTimePicker
    Friend WithEvents dtpDateFin As DateTimePicker
    Friend WithEvents numNbReservations As NumericUpDown
    Friend WithEvents chkRepasNonPrevu As CheckBox
    Friend WithEvents cmdHotes As Button
    Friend WithEvents cmdOk As Button
    Friend WithEvents cmdAnnuler As Button
    Private chkJours(6) As CheckBox
    Private lblHotes As Label
    Private _Haut As Integer = 12

    Public Sub New()
        MyBase.New()
        dtpDate = New DateTimePicker With {.Name = "dtpDate", .Format = DateTimePickerFormat.Custom, .CustomFormat = "dd/MM/yyyy HH:mm", .Size = New Size(150, 20)}
        cboUsage = New ComboBox With {.Name = "cboUsage", .DropDownStyle = ComboBoxStyle.DropDownList, .Size = New Size(200, 21)}
        cboBorne = New ComboBox With {.Name = "cboBorne", .DropDownStyle = ComboBoxStyle.DropDownList, .Size = New Size(200, 21)}
        cboTarif = New ComboBox With {.Name = "cboTarif", .DropDownStyle = ComboBoxStyle.DropDownList, .Size = New Size(200, 21)}
        cboLecteur = New ComboBox With {.Name = "cboLecteur", .DropDownStyle = ComboBoxStyle.DropDownList, .Size = New Size(200, 21)}
        numNombre = New NumericUpDown With {.Name = "numNombre", .Minimum = 1, .Maximum = 99, .Value = 1, .Size = New Size(60, 20)}
        numMontant = New NumericUpDown With {.Name = "numMontant", .DecimalPlaces = 2, .Maximum = 9999.99D, .Size = New Size(80, 20)}
        chkPltStd = New CheckBox With {.Name = "chkPltStd", .Text = "Plateau standard", .Size = New Size(200, 20)}
        chkAide = New CheckBox With {.Name = "chkAide", .Text = "Appliquer l'aide", .Size = New Size(200, 20)}
        txtDetail = New TextBox With {.Name = "txtDetail", .MaxLength = 100, .Size = New Size(300, 20)}
        grdArticle = New DataGridView With {.Name = "grdArticle", .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .RowHeadersVisible = False, _
                                            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill, .Size = New Size(420, 160)}
        dtpDateRepas = New DateTimePicker With {.Name = "dtpDateRepas", .Format = DateTimePickerFormat.Short, .Size = New Size(110, 20)}
        dtpDateFin = New DateTimePicker With {.Name = "dtpDateFin", .Format = DateTimePickerFormat.Short, .ShowCheckBox = True, .Checked = False, .Size = New Size(130, 20)}
        numNbReservations = New NumericUpDown With {.Name = "numNbReservations", .Minimum = 1, .Maximum = 99, .Value = 1, .Size = New Size(60, 20)}
        chkRepasNonPrevu = New CheckBox With {.Name = "chkRepasNonPrevu", .Text = "Réserver aussi sur un repas non prévu", .Size = New Size(300, 20)}
        Dim Jours As String() = {"Dim", "Lun", "Mar", "Mer", "Jeu", "Ven", "Sam"}
        For i As Integer = 0 To 6
            chkJours(i) = New CheckBox With {.Name = "chkJour" & (i + 1), .Text = Jours(i), .Checked = True, .Size = New Size(50, 20)}
        Next
        cmdHotes = New Button With {.Name = "cmdHotes", .Text = "Choisir les hôtes...", .Size = New Size(130, 24)}
        lblHotes = New Label With {.Name = "lblHotes", .Text = "Aucun hôte sélectionné", .Size = New Size(200, 16)}
        cmdOk = New Button With {.Name = "cmdOk", .Text = "OK", .Size = New Size(80, 26), .Anchor = AnchorStyles.Bottom Or AnchorStyles.Right}
        cmdAnnuler = New Button With {.Name = "cmdAnnuler", .Text = "Annuler", .DialogResult = DialogResult.Cancel, .Size = New Size(80, 26), .Anchor = AnchorStyles.Bottom Or AnchorStyles.Right}
        Me.AcceptButton = cmdOk
        Me.CancelButton = cmdAnnuler
        Me.Text = "Passage manuel"
        Me.Titre = "Saisie d'un passage manuel"
    End Sub

#Region " Propriétés "

    ''' <summary>L'hôte du passage (saisie pour un seul hôte).</summary>
    Public Property Hote_Id() As Integer
        Get
            Return _Hote_Id
        End Get
        Set(ByVal value As Integer)
            _Hote_Id = value
        End Set
    End Property

    Public Property Hote_Mode() As Mode
        Get
            Return _Hote_Mode
        End Get
        Set(ByVal value As Mode)
            _Hote_Mode = value
        End Set
    End Property

    ''' <summary>L'application du passage : Self, Acces / TSCantine, les autres pour la cafétéria.</summary>
    Public Property Appli_Id() As Appli
        Get
            Return _Appli_Id
        End Get
        Set(ByVal value As Appli)
            _Appli_Id = value
        End Set
    End Property

    ''' <summary>L'établissement des hôtes proposés.</summary>
    Public Property Etab_Id() As Integer
        Get
            Return _Etab_Id
        End Get
        Set(ByVal value As Integer)
            _Etab_Id = value
        End Set
    End Property

    ''' <summary>Débit de plusieurs hôtes (choisis dans la boîte) en une fois.</summary>
    Public Property DebitMultiple() As Boolean
        Get
            Return _DebitMultiple
        End Get
        Set(ByVal value As Boolean)
            _DebitMultiple = value
        End Set
    End Property

    ''' <summary>Les hôtes sont choisis dans la boîte (rendus dans Valeur).</summary>
    Public Property SelectHoteVisible() As Boolean
        Get
            Return _SelectHoteVisible
        End Get
        Set(ByVal value As Boolean)
            _SelectHoteVisible = value
        End Set
    End Property

    ''' <summary>Date et heure du passage (proposée par l'appelant, maintenant sinon).</summary>
    Public Property Date_Action() As Date
        Get
            Return _Date_Action
        End Get
        Set(ByVal value As Date)
            _Date_Action = value
        End Set
    End Property

    Public ReadOnly Property Usage() As Usage
        Get
            Return _Usage
        End Get
    End Property

    ''' <summary>Le numéro de la borne (Borne_Num).</summary>
    Public ReadOnly Property Borne() As Integer
        Get
            Return _Borne
        End Get
    End Property

    Public ReadOnly Property Tarif_Id() As Integer
        Get
            Return _Tarif_Id
        End Get
    End Property

    ''' <summary>Le lecteur d'accès (Lecteur_Id).</summary>
    Public ReadOnly Property Lecteur() As Integer
        Get
            Return _Lecteur
        End Get
    End Property

    ''' <summary>Montant saisi en centimes ; 0 : le montant du tarif.</summary>
    Public ReadOnly Property Montant() As Integer
        Get
            Return _Montant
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

    Public ReadOnly Property PltStd() As Boolean
        Get
            Return _PltStd
        End Get
    End Property

    Public ReadOnly Property Aide() As Boolean
        Get
            Return _Aide
        End Get
    End Property

    ''' <summary>Les articles consommés (Nb_Article > 0), comme Resto.SavePassageCafet les lit ; Nothing sans article.</summary>
    Public ReadOnly Property ListeArticlesCafet() As DataTable
        Get
            Return _ListeArticlesCafet
        End Get
    End Property

    ''' <summary>Les identifiants des hôtes choisis, séparés par des virgules.</summary>
    Public ReadOnly Property Valeur() As String
        Get
            Return _Valeur
        End Get
    End Property

    Public ReadOnly Property Date_Repas() As Date
        Get
            Return _Date_Repas
        End Get
    End Property

    ''' <summary>Le dernier jour réservé ; Nothing pour le seul jour Date_Repas.</summary>
    Public ReadOnly Property DateFin() As Date
        Get
            Return _DateFin
        End Get
    End Property

    ''' <summary>Les jours réservés : bit 1 le dimanche, 2 le lundi ... 7 le samedi.</summary>
    Public ReadOnly Property JoursAReserver() As Integer
        Get
            Return _JoursAReserver
        End Get
    End Property

    Public ReadOnly Property NbReservations() As Integer
        Get
            Return _NbReservations
        End Get
    End Property

    Public ReadOnly Property ReserverSurRepasNonPrevu() As Boolean
        Get
            Return _ReserverSurRepasNonPrevu
        End Get
    End Property

#End Region

#Region " Méthodes "

    ' La réservation est la seule saisie où les hôtes se choisissent sans débit multiple.
    Private Function Saisie() As TypeSaisie
        If _SelectHoteVisible AndAlso Not _DebitMultiple Then Return TypeSaisie.Reservation
        Select Case _Appli_Id
            Case Appli.Self : Return TypeSaisie.Self
            Case Appli.Acces, Appli.TSCantine : Return TypeSaisie.Acces
            Case Else : Return TypeSaisie.Cafeteria
        End Select
    End Function

    ' Place une ligne (libellé, contrôles) sous les précédentes.
    Private Sub AjouterLigne(ByVal Libelle As String, ByVal ParamArray Controles() As Control)
        Me.Controls.Add(New Label With {.Text = Libelle, .Location = New Point(12, _Haut + 3), .Size = New Size(120, 16)})
        Dim x As Integer = 136
        For Each c As Control In Controles
            c.Location = New Point(x, _Haut)
            Me.Controls.Add(c)
            x += c.Width + 4
        Next
        _Haut += Controles.Max(Function(c) c.Height) + 8
    End Sub

    ' Remplit une liste déroulante de paires (identifiant, libellé) ; l'identifiant Choix est
    ' choisi, sinon le premier.
    Private Shared Sub RemplirListe(ByVal cbo As ComboBox, ByVal Liste As List(Of KeyValuePair(Of Integer, String)), ByVal Choix As Integer)
        cbo.DisplayMember = "Value"
        cbo.Items.Clear()
        For Each p As KeyValuePair(Of Integer, String) In Liste
            cbo.Items.Add(p)
        Next
        If Liste.Count > 0 Then cbo.SelectedIndex = Math.Max(0, Liste.FindIndex(Function(p) p.Key = Choix))
    End Sub

    ' Les paires (identifiant, libellé) que rend une requête.
    Private Shared Function Lire(ByVal Requete As String, ByVal ParamArray Valeurs() As Object) As List(Of KeyValuePair(Of Integer, String))
        Dim Liste As New List(Of KeyValuePair(Of Integer, String))
        Dim ds As New DataSet
        If Not Variables.BDD.ExecuteSelectParam(Requete, "Liste", ds, Valeurs) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Liste
        End If
        For Each r As DataRow In ds.Tables("Liste").Rows
            Liste.Add(New KeyValuePair(Of Integer, String)(CInt(r(0)), CStr(r(1))))
        Next
        Return Liste
    End Function

    Private Shared Function Choisi(ByVal cbo As ComboBox) As Integer
        If cbo.SelectedItem Is Nothing Then Return 0
        Return CType(cbo.SelectedItem, KeyValuePair(Of Integer, String)).Key
    End Function

    ' Les repas de l'application que la configuration utilise.
    Private Sub ChargerUsages(ByVal AppliUsage As Appli)
        Dim Usages As New List(Of KeyValuePair(Of Integer, String))
        For Each Item As Infragistics.Win.ValueListItem In Liste.ListeUsage(AppliUsage).ValueListItems
            Usages.Add(New KeyValuePair(Of Integer, String)(CInt(Item.DataValue), Item.DisplayText))
        Next
        RemplirListe(cboUsage, Usages, 0)
    End Sub

    ' Les bornes de l'application, par leur numéro.
    Private Sub ChargerBornes(ByVal AppliBorne As Appli)
        RemplirListe(cboBorne, Lire("SELECT Borne_Num, Borne_Num || ' - ' || Borne_Lib FROM TSF_Borne WHERE Appli_Id = @p0 ORDER BY Borne_Num", CInt(AppliBorne)), 0)
    End Sub

    ' Les tarifs du self ; celui de l'hôte est proposé.
    Private Sub ChargerTarifs()
        Dim TarifHote As List(Of KeyValuePair(Of Integer, String)) = Lire("SELECT TSC_Tarif.Tarif_Id, Tarif_Lib FROM TSC_HoteTarif INNER JOIN TSC_Tarif ON TSC_Tarif.Tarif_Id = TSC_HoteTarif.Tarif_Id WHERE Hote_Id = @p0 AND Appli_Id = @p1", _Hote_Id, CInt(Appli.Self))
        RemplirListe(cboTarif, Lire("SELECT Tarif_Id, Tarif_Lib FROM TSC_Tarif WHERE Appli_Id = @p0 ORDER BY Tarif_Num_Tarif, Tarif_Lib", CInt(Appli.Self)), _
                     If(TarifHote.Count > 0, TarifHote(0).Key, 0))
    End Sub

    ' Les articles de la cafétéria, avec les colonnes que Resto.SavePassageCafet lit.
    Private Sub ChargerArticles()
        Dim sql As String = "SELECT Article_Lib, 0::integer AS Nb_Article, True AS Debiter, " & _
            "CASE WHEN CFT_Famille.Famille_Famille_Id IS NOT Null THEN FamilleMere.Famille_Lib ELSE CFT_Famille.Famille_Lib END AS Famille_Lib, " & _
            "TO_CHAR(FLOAT4(Article_Nb_Points) / 100, '9990D99') AS Point_Montant, " & _
            "Article_Prix_Revient, Article_Id, False AS Reprise, Article_Nb_Points < 0 AS Remise, ''::text AS Prix_Montant, " & _
            "Article_Nb_Points, Article_Detache, COALESCE(CFT_Famille.Famille_Id = -1, False) AS Article_Plateau, Null::integer AS Id, TSC_Tva.Tva_Taux " & _
            "FROM CFT_Article LEFT JOIN CFT_Famille ON CFT_Famille.Famille_Id = CFT_Article.Famille_Id " & _
            "LEFT JOIN CFT_Famille AS FamilleMere ON FamilleMere.Famille_Id = CFT_Famille.Famille_Famille_Id " & _
            "LEFT JOIN TSC_Tva ON CFT_Article.Tva_Id = TSC_Tva.Tva_Id ORDER BY Article_Lib"
        Dim ds As New DataSet
        If Not Variables.BDD.ExecuteSelect(sql, "Article", ds) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        dtArticle = ds.Tables("Article")
        ' PostgreSQL rend les noms en minuscules.
        Dim Noms As String() = {"Article_Lib", "Nb_Article", "Debiter", "Famille_Lib", "Point_Montant", "Article_Prix_Revient", "Article_Id", "Reprise", "Remise", _
                                "Prix_Montant", "Article_Nb_Points", "Article_Detache", "Article_Plateau", "Id", "Tva_Taux"}
        For i As Integer = 0 To Noms.Length - 1
            dtArticle.Columns(i).ColumnName = Noms(i)
        Next
        grdArticle.DataSource = dtArticle
        For Each col As DataGridViewColumn In grdArticle.Columns
            col.Visible = {"Article_Lib", "Famille_Lib", "Point_Montant", "Nb_Article", "Debiter"}.Contains(col.Name)
            col.ReadOnly = col.Name <> "Nb_Article" AndAlso col.Name <> "Debiter"
        Next
        grdArticle.Columns("Article_Lib").HeaderText = "Article"
        grdArticle.Columns("Famille_Lib").HeaderText = "Famille"
        grdArticle.Columns("Point_Montant").HeaderText = "Points"
        grdArticle.Columns("Nb_Article").HeaderText = "Quantité"
        grdArticle.Columns("Debiter").HeaderText = "Débiter"
    End Sub

    ' Les articles saisis (quantité > 0), numérotés dans l'ordre ; Nothing sans article.
    Private Function ArticlesSaisis() As DataTable
        If dtArticle Is Nothing Then Return Nothing
        grdArticle.EndEdit()
        Me.BindingContext(dtArticle).EndCurrentEdit()
        Dim Liste As DataTable = dtArticle.Copy
        For i As Integer = Liste.Rows.Count - 1 To 0 Step -1
            If IsDBNull(Liste.Rows(i)("Nb_Article")) OrElse CInt(Liste.Rows(i)("Nb_Article")) <= 0 Then Liste.Rows.RemoveAt(i)
        Next
        If Liste.Rows.Count = 0 Then Return Nothing
        For i As Integer = 0 To Liste.Rows.Count - 1
            Liste.Rows(i)("Id") = i
        Next
        Liste.AcceptChanges()
        Return Liste
    End Function

    Private Sub AfficherNbHotes()
        Dim n As Integer = _Valeur.Split(","c).Where(Function(s) s.Trim <> "").Count
        lblHotes.Text = IIf(n = 0, "Aucun hôte sélectionné", n & " hôte" & IIf(n > 1, "s", "") & " sélectionné" & IIf(n > 1, "s", ""))
    End Sub

#End Region

#Region " Evènements "

    ' La boîte est construite pour la saisie de l'appelant avant que le bandeau ne soit placé.
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        Me.SuspendLayout()
        Dim Genre As TypeSaisie = Saisie()
        Select Case Genre
            Case TypeSaisie.Reservation
                Me.Titre = "Réservation manuelle"
                ChargerUsages(Appli.Self)
                ChargerBornes(Appli.Self)
                dtpDateRepas.Value = _Date_Repas
                dtpDateFin.Value = _Date_Repas
                AjouterLigne("Repas", cboUsage)
                AjouterLigne("Borne", cboBorne)
                AjouterLigne("Du", dtpDateRepas)
                AjouterLigne("Au", dtpDateFin)
                ' Du lundi au dimanche.
                AjouterLigne("Jours", chkJours(1), chkJours(2), chkJours(3), chkJours(4), chkJours(5), chkJours(6), chkJours(0))
                AjouterLigne("Réservations par jour", numNbReservations)
                AjouterLigne("", chkRepasNonPrevu)
            Case TypeSaisie.Acces
                Me.Titre = "Passage manuel à l'accès"
                RemplirListe(cboLecteur, Lire("SELECT Lecteur_Id, Lecteur_Lib FROM ACC_Lecteur ORDER BY Lecteur_Lib"), 0)
                AjouterLigne("Date", dtpDate)
                AjouterLigne("Lecteur", cboLecteur)
                AjouterLigne("Nombre", numNombre)
                AjouterLigne("Montant (0 : tarif)", numMontant)
                AjouterLigne("Détail", txtDetail)
            Case Else
                Dim AuSelf As Boolean = Genre = TypeSaisie.Self
                Me.Titre = IIf(AuSelf, "Passage manuel au self", "Passage manuel à la cafétéria")
                ChargerUsages(IIf(AuSelf, Appli.Self, Appli.Cafeteria))
                ChargerBornes(IIf(AuSelf, Appli.Self, Appli.Cafeteria))
                AjouterLigne("Date", dtpDate)
                AjouterLigne("Repas", cboUsage)
                AjouterLigne("Borne", cboBorne)
                ' Le tarif d'un seul hôte, au self.
                If AuSelf AndAlso Not _DebitMultiple Then
                    ChargerTarifs()
                    AjouterLigne("Tarif", cboTarif)
                End If
                AjouterLigne("Nombre", numNombre)
                AjouterLigne("Montant (0 : tarif)", numMontant)
                If Not AuSelf Then AjouterLigne("", chkPltStd)
                If Not (AuSelf AndAlso _DebitMultiple) Then AjouterLigne("", chkAide)
                AjouterLigne("Détail", txtDetail)
                If Not AuSelf Then
                    AjouterLigne("Articles", grdArticle)
                    ChargerArticles()
                End If
        End Select
        If _SelectHoteVisible Then AjouterLigne("Hôtes", cmdHotes, lblHotes)
        dtpDate.Value = _Date_Action
        Dim Largeur As Integer = Math.Max(400, Me.Controls.Cast(Of Control).Max(Function(c) c.Right) + 12)
        cmdAnnuler.Location = New Point(Largeur - 92, _Haut + 4)
        cmdOk.Location = New Point(cmdAnnuler.Left - 88, _Haut + 4)
        Me.Controls.AddRange(New Control() {cmdOk, cmdAnnuler})
        Me.ClientSize = New Size(Largeur, cmdOk.Bottom + 12)
        Me.ResumeLayout(True)
        MyBase.OnLoad(e)
    End Sub

    Private Sub cmdHotes_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdHotes.Click
        Using Selection As New frmHoteSelect
            Selection.Etab_Id = _Etab_Id
            If Selection.ShowDialog(Me) = DialogResult.OK Then
                _Valeur = Selection.Valeur
                AfficherNbHotes()
            End If
        End Using
    End Sub

    Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOk.Click
        _Date_Action = dtpDate.Value
        _Usage = CType(Choisi(cboUsage), Usage)
        _Borne = Choisi(cboBorne)
        _Tarif_Id = Choisi(cboTarif)
        _Lecteur = Choisi(cboLecteur)
        _Nombre = CInt(numNombre.Value)
        _Montant = CInt(numMontant.Value * 100)
        _Detail = txtDetail.Text.Trim
        _PltStd = chkPltStd.Checked
        _Aide = chkAide.Checked
        _ListeArticlesCafet = ArticlesSaisis()
        _Date_Repas = dtpDateRepas.Value.Date
        _DateFin = IIf(dtpDateFin.Checked, dtpDateFin.Value.Date, Nothing)
        _JoursAReserver = 0
        For i As Integer = 0 To 6
            If chkJours(i).Checked Then _JoursAReserver = _JoursAReserver Or (1 << i)
        Next
        _NbReservations = CInt(numNbReservations.Value)
        _ReserverSurRepasNonPrevu = chkRepasNonPrevu.Checked
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

#End Region

End Class
