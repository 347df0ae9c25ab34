' Represents one named text setting from the key/value table ZZZ_Parametre. An instance built with
' a connection loads one parameter by name through Charger, which creates the row with an empty
' value if it is missing. The shared GetAllParameters reads every row into a dictionary keyed by
' Parametre_Nom. Through AddProxyFtp, it then seeds the six FTP proxy parameters in both the
' database and the dictionary when ProxyUseFtp is absent.
Imports VELRELIA.Database
Imports VELRELIA.Conversion
Imports System.Windows.Forms

Public Class ZZZ_Parametre

    Private _Parametre_Nom As String = ""
    Private _Parametre_Valeur As String = ""

    Public ReadOnly Property Parametre_Nom() As String
        Get
            Return _Parametre_Nom
        End Get
    End Property

    Public ReadOnly Property Parametre_Valeur() As String
        Get
            Return _Parametre_Valeur
        End Get
    End Property

    Private BDD As BddNpgsql

    Public Sub New(ByVal GlobalBDD As BddNpgsql)
        BDD = GlobalBDD
    End Sub

    ''' <summary>
    ''' Builds an in-memory pair without a connection; BDD stays Nothing, so Charger cannot run on
    ''' such an instance. GetAllParameters and AddProxyFtp create their entries this way.
    ''' </summary>
    Public Sub New(ByVal Nom As String, ByVal Valeur As String)
        _Parametre_Nom = Nom
        _Parametre_Valeur = Valeur
    End Sub

    Public Sub Charger(ByVal Nom As String)

        Dim Ligne As DataRow
        Dim DataSet1 As New DataSet
        Dim Requete As String

        Requete = "SELECT * "
        Requete &= "FROM ZZZ_Parametre "
        ' Single quotes in the name are doubled for the SQL literal, so L'adresse becomes
        ' 'L''adresse'.
        Requete &= "WHERE Parametre_Nom = '" + Replace(Nom, "'", "''") + "' "

        ' A failed select returns silently, leaving both fields unchanged.
        If BDD.ExecuteSelect(Requete, "Liste", DataSet1) = False Then
            Exit Sub
        End If

        If DataSet1.Tables("Liste").Rows.Count > 0 Then
            Ligne = DataSet1.Tables("Liste").Rows(0)
            _Parametre_Nom = Convert.SiDbNull(Ligne("Parametre_Nom"), Convert.RetourDbNull.ChaineVide)
            _Parametre_Valeur = Convert.SiDbNull(Ligne("Parametre_Valeur"), Convert.RetourDbNull.ChaineVide)
        Else
            ' A missing name is created with an empty value; the insert's result is ignored, and
            ' the fields are set to the name and "" either way.
            Requete = "INSERT INTO ZZZ_Parametre (Parametre_Nom, Parametre_Valeur) VALUES ('" + Replace(Nom, "'", "''") + "', '');"
            BDD.ExecuteInsert(Requete)
            _Parametre_Nom = Nom
            _Parametre_Valeur = ""
        End If

    End Sub

    Public Shared Function GetAllParameters(ByVal GlobalBDD As BddNpgsql) As Dictionary(Of String, ZZZ_Parametre)
        Return GetAllParameters(GlobalBDD, False)
    End Function

    ''' <summary>
    ''' ReturnException picks how a failed select is reported: True throws, while False shows a
    ''' message box and returns an empty dictionary.
    ''' </summary>
    Public Shared Function GetAllParameters(ByVal GlobalBDD As BddNpgsql, ByVal ReturnException As Boolean) As Dictionary(Of String, ZZZ_Parametre)
        Dim ParametreValeur As String
        Dim dataSet As New System.Data.DataSet
        Dim requete As String
        Dim dicoParam As New Dictionary(Of String, ZZZ_Parametre)

        requete = "SELECT * "
        requete &= "FROM ZZZ_Parametre "

        If GlobalBDD.ExecuteSelect(requete, "Liste", dataSet) = False Then
            If ReturnException Then
                Throw New Exception(GlobalBDD.ErrorMessage)
            Else
                MessageBox.Show(GlobalBDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return dicoParam
            End If
        End If

        ' AddProxyFtp runs only when the table has at least one row, so an empty table returns an
        ' empty dictionary with no proxy entries seeded.
        If dataSet.Tables("Liste").Rows.Count > 0 Then
            For Each ligne As DataRow In dataSet.Tables(0).Rows
                ParametreValeur = Convert.SiDbNull(ligne("Parametre_Valeur"), Convert.RetourDbNull.ChaineVide).ToString
                ' Dictionary.Add throws ArgumentException if two rows share a Parametre_Nom; with
                ' the default comparer, keys differing only in case are kept apart.
                dicoParam.Add(ligne("Parametre_Nom").ToString, New ZZZ_Parametre(ligne("Parametre_Nom").ToString, ParametreValeur))
            Next

            AddProxyFtp(GlobalBDD, dicoParam)
        End If

        Return dicoParam
    End Function

    Private Shared Sub AddProxyFtp(ByVal GlobalBDD As BddNpgsql, ByRef dicoParam As Dictionary(Of String, ZZZ_Parametre))
        Try
            ' Only ProxyUseFtp is tested. When it is absent, all six proxy rows are inserted and
            ' added even if the insert fails. If another proxy key is already in the dictionary,
            ' Dictionary.Add throws and the empty Catch ends the sub, keeping the entries added
            ' before it.
            If Not dicoParam.ContainsKey("ProxyUseFtp") Then
                Dim requete As String
                requete = "INSERT INTO ZZZ_Parametre (Parametre_Nom, Parametre_Valeur) VALUES ('ProxyUseFtp', 'False'); " & vbCrLf
                requete &= "INSERT INTO ZZZ_Parametre (Parametre_Nom, Parametre_Valeur) VALUES ('ProxyAddressFtp', ''); " & vbCrLf
                requete &= "INSERT INTO ZZZ_Parametre (Parametre_Nom, Parametre_Valeur) VALUES ('ProxyPortFtp', ''); " & vbCrLf
                requete &= "INSERT INTO ZZZ_Parametre (Parametre_Nom, Parametre_Valeur) VALUES ('ProxyUserFtp', ''); " & vbCrLf
                requete &= "INSERT INTO ZZZ_Parametre (Parametre_Nom, Parametre_Valeur) VALUES ('ProxyPwdFtp', ''); " & vbCrLf
                requete &= "INSERT INTO ZZZ_Parametre (Parametre_Nom, Parametre_Valeur) VALUES ('ProxyDomainFtp', ''); " & vbCrLf
                GlobalBDD.ExecuteInsert(requete)

                dicoParam.Add("ProxyUseFtp", New ZZZ_Parametre("ProxyUseFtp", "False"))
                dicoParam.Add("ProxyAddressFtp", New ZZZ_Parametre("ProxyAddressFtp", ""))
                dicoParam.Add("ProxyPortFtp", New ZZZ_Parametre("ProxyPortFtp", ""))
                dicoParam.Add("ProxyUserFtp", New ZZZ_Parametre("ProxyUserFtp", ""))
                dicoParam.Add("ProxyPwdFtp", New ZZZ_Parametre("ProxyPwdFtp", ""))
                dicoParam.Add("ProxyDomainFtp", New ZZZ_Parametre("ProxyDomainFtp", ""))
            End If
        Catch
        End Try
    End Sub

End Class
