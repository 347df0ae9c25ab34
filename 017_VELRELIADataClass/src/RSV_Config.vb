Imports VELRELIA.Database
Imports VELRELIA.Conversion
Imports System.Windows.Forms

''' <summary>
''' Configuration des réservations d'un établissement (RSV_Config). Etab_Id reste à 0 si
''' l'établissement n'en a pas.
''' </summary>
Public Class RSV_Config

#Region "GET"
    Public ReadOnly Property Etab_Id As Integer 'numeric
    Public ReadOnly Property Config_Active As Integer 'int2 : bit par usage
    Public ReadOnly Property Config_Conf_Elv As Integer 'int2
    Public ReadOnly Property Config_Conf_Com As Integer 'int2
    Public ReadOnly Property Config_Conf_Stg As Integer 'int2
    Public ReadOnly Property Config_Save_Tentative As Boolean 'bool
#End Region

    Private BDD As BddNpgsql

    Public Sub New(ByVal GlobalBDD As BddNpgsql)
        BDD = GlobalBDD
    End Sub

    Public Sub Charger(ByVal Etab_Id As Integer)

        Dim DataSet1 As New DataSet

        If BDD.ExecuteSelect("SELECT * FROM RSV_Config ", "Liste", DataSet1) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        For Each Ligne As DataRow In DataSet1.Tables("Liste").Rows
            If Convert.SiDbNull(Ligne("Etab_Id"), Convert.RetourDbNull.Zero) <> Etab_Id Then Continue For
            _Etab_Id = Etab_Id
            _Config_Active = Convert.SiDbNull(Ligne("Config_Active"), Convert.RetourDbNull.Zero)
            _Config_Conf_Elv = Convert.SiDbNull(Ligne("Config_Conf_Elv"), Convert.RetourDbNull.Zero)
            _Config_Conf_Com = Convert.SiDbNull(Ligne("Config_Conf_Com"), Convert.RetourDbNull.Zero)
            _Config_Conf_Stg = Convert.SiDbNull(Ligne("Config_Conf_Stg"), Convert.RetourDbNull.Zero)
            _Config_Save_Tentative = Convert.SiDbNull(Ligne("Config_Save_Tentative"), Convert.RetourDbNull.False)
            Exit For
        Next

    End Sub

End Class
