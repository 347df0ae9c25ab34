Imports VELRELIA.Config
Imports VELRELIA.Global

''' <summary>
''' Fenêtre d'identification (GetUser) et de déverrouillage (LockTS)
''' </summary>
Friend Class frmLogin

#Region "variables"
    Private _Config As XMLConfig
    Private _Verrou As Boolean
    Private _User_Id As Integer
    Private _User_Nom As String
#End Region

    ''' <param name="Config">Configuration du poste</param>
    ''' <param name="Verrou">True : seul l'utilisateur connecté (Variables.User_Id) peut reprendre la session</param>
    Public Sub New(ByVal Config As XMLConfig, ByVal Verrou As Boolean)
        InitializeComponent()
        _Config = Config
        _Verrou = Verrou
    End Sub

#Region "propriétés"
    Public ReadOnly Property User_Id() As Integer
        Get
            Return _User_Id
        End Get
    End Property

    Public ReadOnly Property User_Nom() As String
        Get
            Return _User_Nom
        End Get
    End Property

    ''' <summary>
    ''' Conserver le mot de passe n'est proposé que si l'option bNotSaveMdp du poste ne l'interdit pas
    ''' </summary>
    Private ReadOnly Property ProposerConserverMdp() As Boolean
        Get
            Return Not CBool(_Config.Value("bNotSaveMdp", False))
        End Get
    End Property
#End Region

#Region "événements"
    Private Sub frmLogin_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        chkConserverMdp.Visible = Not _Verrou AndAlso ProposerConserverMdp
        If _Verrou Then
            Text = "Session verrouillée"
            cmdAnnuler.Text = "Quitter"
            txtUser.Text = Variables.User_Nom
            Dim Users As DataTable = Utilisateurs()
            If Users IsNot Nothing Then
                For Each Row As DataRow In Users.Rows
                    If CInt(Row("User_Id")) = Variables.User_Id Then txtUser.Text = CStr(Row("User_Nom"))
                Next
            End If
            txtUser.ReadOnly = True
            ActiveControl = txtPwd
        Else
            If ProposerConserverMdp Then
                txtUser.Text = CStr(_Config.Value("sLoginUser", ""))
                txtPwd.Text = CStr(_Config.Value("sLoginMdp", ""))
                chkConserverMdp.Checked = txtPwd.Text <> ""
            End If
            ActiveControl = If(txtUser.Text = "", CType(txtUser, Control), txtPwd)
        End If
    End Sub

    Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Dim Users As DataTable = Utilisateurs()
        If Users Is Nothing Then Exit Sub

        'Les noms sont uniques sans tenir compte de la casse (frmUser) ; le mot de passe doit être exact
        For Each Row As DataRow In Users.Rows
            If CStr(Row("User_Nom")).Trim.ToUpper <> txtUser.Text.Trim.ToUpper Then Continue For
            If IsDBNull(Row("User_Pwd")) OrElse CStr(Row("User_Pwd")) <> txtPwd.Text Then Exit For
            If _Verrou AndAlso CInt(Row("User_Id")) <> Variables.User_Id Then Exit For

            _User_Id = CInt(Row("User_Id"))
            _User_Nom = CStr(Row("User_Nom"))
            If Not _Verrou Then Conserver()
            DialogResult = DialogResult.OK
            Exit Sub
        Next

        lblMessage.Text = "Utilisateur ou mot de passe incorrect"
        txtPwd.Clear()
        txtPwd.Focus()
    End Sub
#End Region

#Region "private methods"
    ''' <summary>
    ''' Les utilisateurs de TSF_User, Nothing (et le message affiché) si la base ne répond pas
    ''' </summary>
    Private Function Utilisateurs() As DataTable
        Dim ds As New DataSet
        If Not Variables.BDD.ExecuteSelect("SELECT User_Id, User_Nom, User_Pwd FROM TSF_User", "User", ds) Then
            lblMessage.Text = Variables.BDD.ErrorMessage
            Return Nothing
        End If
        Return ds.Tables("User")
    End Function

    ''' <summary>
    ''' Conserve ou oublie le nom et le mot de passe sur le poste, selon la case cochée
    ''' </summary>
    Private Sub Conserver()
        Dim bConserver As Boolean = ProposerConserverMdp AndAlso chkConserverMdp.Checked
        _Config.SetValue("sLoginUser", If(bConserver, _User_Nom, ""), True, False)
        _Config.SetValue("sLoginMdp", If(bConserver, txtPwd.Text, ""), True, True)
    End Sub
#End Region

End Class
