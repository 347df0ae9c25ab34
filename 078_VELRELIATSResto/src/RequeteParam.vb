''' <summary>
''' Requêtes à paramètres sur la base du programme (Variables.BDD) : les valeurs passent en @p0, @p1, ...
''' dans l'ordre où elles sont données. La connexion est ouverte et refermée ici quand elle ne l'est pas déjà,
''' et une transaction ouverte par BDD.BeginTransaction couvre la commande.
''' </summary>
Friend Module RequeteParam

    Private Function Commande(ByVal Requete As String, ByVal Valeurs() As Object) As Npgsql.NpgsqlCommand
        Dim cmd As New Npgsql.NpgsqlCommand(Requete, [Global].Variables.BDD.Connexion)
        For i As Integer = 0 To Valeurs.Length - 1
            cmd.Parameters.AddWithValue("p" & i.ToString, If(Valeurs(i), DBNull.Value))
        Next
        Return cmd
    End Function

    Friend Function SelectParam(ByVal Requete As String, ByVal Nom As String, ByRef Resultat As DataSet, ByVal ParamArray Valeurs() As Object) As Boolean
        Dim bConnect As Boolean = [Global].Variables.BDD.Connexion Is Nothing OrElse [Global].Variables.BDD.Connexion.State <> ConnectionState.Open
        Try
            If bConnect AndAlso Not [Global].Variables.BDD.Open() Then Throw New Exception([Global].Variables.BDD.ErrorMessage)
            If Resultat Is Nothing Then Resultat = New DataSet
            Using da As New Npgsql.NpgsqlDataAdapter(Commande(Requete, Valeurs))
                da.Fill(Resultat, Nom)
            End Using
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Finally
            If bConnect Then [Global].Variables.BDD.Close()
        End Try
    End Function

    Friend Function ExecuteParam(ByVal Requete As String, ByVal ParamArray Valeurs() As Object) As Boolean
        Dim bConnect As Boolean = [Global].Variables.BDD.Connexion Is Nothing OrElse [Global].Variables.BDD.Connexion.State <> ConnectionState.Open
        Try
            If bConnect AndAlso Not [Global].Variables.BDD.Open() Then Throw New Exception([Global].Variables.BDD.ErrorMessage)
            Commande(Requete, Valeurs).ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Finally
            If bConnect Then [Global].Variables.BDD.Close()
        End Try
    End Function

End Module
