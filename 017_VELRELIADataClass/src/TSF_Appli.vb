Imports VELRELIA.Database
Imports VELRELIA.Conversion

''' <summary>
''' Une application de la suite (TSF_Appli). Elle est activée quand son code Appli_Azip est
''' renseigné, comme le veut la liste des applications (Liste.ListeAppli). Appli_Id reste à 0 si
''' elle est absente ; une erreur de lecture reste dans BDD.ErrorMessage.
''' </summary>
Public Class TSF_Appli

#Region "GET"
    Public ReadOnly Property Appli_Id As Integer 'numeric
    Public ReadOnly Property Appli_Lib As String = "" 'varchar(20)
    Public Property Appli_Azip As String = "" 'char(10)
    Public Property Appli_Nb_Bornes_Used As Integer 'int2

    Public ReadOnly Property IsActivate() As Boolean
        Get
            Return Appli_Azip IsNot Nothing AndAlso Appli_Azip.Trim <> ""
        End Get
    End Property
#End Region

    Private BDD As BddNpgsql

    Public Sub New(ByVal GlobalBDD As BddNpgsql)
        BDD = GlobalBDD
    End Sub

    Public Sub Charger(ByVal Appli_Id As Integer)

        Dim DataSet1 As New DataSet

        If BDD.ExecuteSelect("SELECT * FROM TSF_Appli ", "Liste", DataSet1) = False Then Exit Sub

        For Each Ligne As DataRow In DataSet1.Tables("Liste").Rows
            If Convert.SiDbNull(Ligne("Appli_Id"), Convert.RetourDbNull.Zero) <> Appli_Id Then Continue For
            _Appli_Id = Appli_Id
            _Appli_Lib = Convert.SiDbNull(Ligne("Appli_Lib"), Convert.RetourDbNull.ChaineVide)
            _Appli_Azip = Convert.SiDbNull(Ligne("Appli_Azip"), Convert.RetourDbNull.ChaineVide)
            _Appli_Nb_Bornes_Used = Convert.SiDbNull(Ligne("Appli_Nb_Bornes_Used"), Convert.RetourDbNull.Zero)
            Exit For
        Next

    End Sub

End Class
