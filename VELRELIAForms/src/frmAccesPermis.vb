Imports VELRELIA.Global

''' <summary>
''' « L'accès est-il permis ? » : pour l'hôte Hote_Id (de type Hote_EleCom, de l'établissement
''' Etab_Id), à la date, au repas et à la borne choisis (le lecteur pour l'accès), la boîte passe
''' les contrôles de l'application Appli_Id (Data.IsAccesPermis) et montre leur rapport.
''' </summary>
Public Class frmAccesPermis
    Inherits PopupTS

    Private _Etab_Id As Integer = 0
    Private _Appli_Id As Appli = Appli.Self
    Private _Hote_Id As Integer = 0
    Private _Hote_EleCom As TypeHote = TypeHote.Eleve
    Private _Carte_Pass As Boolean = False

    Friend WithEvents dtpJour As DateTimePicker
    Friend WithEvents cboUsage As ComboBox
    Friend WithEvents cboBorne As ComboBox
    Friend WithEvents cmdTester As Button
    Friend WithEvents cmdFermer As Button
    Friend WithEvents rtbRapport As RichTextBox
    Private lblResultat As Label
    Private lblCartePass As Label

    Public Sub New()
        MyBase.New()
        dtpJour = New DateTimePicker With {.Name = "dtpJour", .Format = DateTimePickerFormat.Custom, .CustomFormat = "dd/MM/yyyy HH:mm", .Location = New Point(136, 12), .Size = New Size(150, 20)}
        cboUsage = New ComboBox With {.Name = "cboUsage", .DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(136, 40), .Size = New Size(200, 21), .DisplayMember = "Value"}
        cboBorne = New ComboBox With {.Name = "cboBorne", .DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(136, 68), .Size = New Size(200, 21), .DisplayMember = "Value"}
        cmdTester = New Button With {.Name = "cmdTester", .Text = "Tester", .Location = New Point(348, 66), .Size = New Size(80, 26)}
        lblResultat = New Label With {.Location = New Point(12, 100), .Size = New Size(300, 20), .Font = New Font("Tahoma", 9.75!, FontStyle.Bold)}
        lblCartePass = New Label With {.Text = "Carte passe", .Location = New Point(348, 14), .Size = New Size(120, 16), .Visible = False}
        rtbRapport = New RichTextBox With {.Name = "rtbRapport", .ReadOnly = True, .BackColor = Color.White, .Location = New Point(12, 124), .Size = New Size(456, 180), _
                                           .Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right}
        cmdFermer = New Button With {.Name = "cmdFermer", .Text = "Fermer", .DialogResult = DialogResult.OK, .Location = New Point(388, 314), .Size = New Size(80, 26), _
                                     .Anchor = AnchorStyles.Bottom Or AnchorStyles.Right}
        Me.SuspendLayout()
        Me.Controls.Add(New Label With {.Text = "Date", .Location = New Point(12, 15), .Size = New Size(120, 16)})
        Me.Controls.Add(New Label With {.Text = "Repas", .Location = New Point(12, 43), .Size = New Size(120, 16)})
        Me.Controls.Add(New Label With {.Text = "Borne", .Name = "lblBorne", .Location = New Point(12, 71), .Size = New Size(120, 16)})
        Me.Controls.AddRange(New Control() {dtpJour, cboUsage, cboBorne, cmdTester, lblResultat, lblCartePass, rtbRapport, cmdFermer})
        Me.ClientSize = New Size(480, 350)
        Me.AcceptButton = cmdTester
        Me.CancelButton = cmdFermer
        Me.FormBorderStyle = FormBorderStyle.Sizable
        Me.Text = "Accès"
        Me.Titre = "L'accès est-il permis ?"
        Me.ResumeLayout(False)
    End Sub

#Region " Propriétés "

    Public Property Etab_Id() As Integer
        Get
            Return _Etab_Id
        End Get
        Set(ByVal value As Integer)
            _Etab_Id = value
        End Set
    End Property

    ''' <summary>L'application dont les contrôles sont passés (Self, Cafeteria, Reservation, Acces, Photocopie).</summary>
    Public Property Appli_Id() As Appli
        Get
            Return _Appli_Id
        End Get
        Set(ByVal value As Appli)
            _Appli_Id = value
        End Set
    End Property

    Public Property Hote_Id() As Integer
        Get
            Return _Hote_Id
        End Get
        Set(ByVal value As Integer)
            _Hote_Id = value
        End Set
    End Property

    Public Property Hote_EleCom() As TypeHote
        Get
            Return _Hote_EleCom
        End Get
        Set(ByVal value As TypeHote)
            _Hote_EleCom = value
        End Set
    End Property

    ''' <summary>L'hôte a une carte passe (montré dans la boîte).</summary>
    Public Property Carte_Pass() As Boolean
        Get
            Return _Carte_Pass
        End Get
        Set(ByVal value As Boolean)
            _Carte_Pass = value
        End Set
    End Property

#End Region

#Region " Evénements "

    Private Sub frmAccesPermis_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        lblCartePass.Visible = _Carte_Pass
        dtpJour.Value = Now
        Dim Usages As New List(Of KeyValuePair(Of Integer, String))
        For Each Item As Infragistics.Win.ValueListItem In Liste.ListeUsage(_Appli_Id).ValueListItems
            Usages.Add(New KeyValuePair(Of Integer, String)(CInt(Item.DataValue), Item.DisplayText))
        Next
        Remplir(cboUsage, Usages)
        ' A l'accès, la borne est le lecteur.
        If _Appli_Id = Appli.Acces Then
            Me.Controls("lblBorne").Text = "Lecteur"
            Remplir(cboBorne, Lire("SELECT Lecteur_Id, Lecteur_Lib FROM ACC_Lecteur ORDER BY Lecteur_Id"))
        Else
            Remplir(cboBorne, Lire("SELECT Borne_Num, Borne_Num || ' - ' || Borne_Lib FROM TSF_Borne WHERE Appli_Id = @p0 ORDER BY Borne_Num", CInt(_Appli_Id)))
        End If
    End Sub

    Private Sub cmdTester_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdTester.Click
        Variables.Rapport.Clear()
        Dim Permis As Boolean = [Global].Data.IsAccesPermis(_Hote_Id, _Hote_EleCom, _Etab_Id, dtpJour.Value, _Appli_Id, _
                                                           CType(Choisi(cboUsage), Usage), Choisi(cboBorne), True)
        lblResultat.Text = If(Permis, "Accès permis", "Accès refusé")
        lblResultat.ForeColor = If(Permis, Color.Green, Color.Red)
        rtbRapport.Text = Variables.Rapport.Text
    End Sub

#End Region

#Region " Méthodes "

    Private Shared Sub Remplir(ByVal cbo As ComboBox, ByVal Liste As List(Of KeyValuePair(Of Integer, String)))
        cbo.Items.Clear()
        For Each p As KeyValuePair(Of Integer, String) In Liste
            cbo.Items.Add(p)
        Next
        If cbo.Items.Count > 0 Then cbo.SelectedIndex = 0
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

#End Region

End Class
