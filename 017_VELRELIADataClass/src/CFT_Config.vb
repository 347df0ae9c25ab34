Imports VELRELIA.Database
Imports VELRELIA.Conversion
Imports System.Windows.Forms

''' <summary>
''' Configuration de la cafétéria d'un établissement (CFT_Config) : ticket et points fidélité.
''' Etab_Id reste à 0 si l'établissement n'en a pas.
''' </summary>
Public Class CFT_Config

#Region "GET"
    Public ReadOnly Property Etab_Id As Integer 'numeric
    Public ReadOnly Property Config_Entete As String = "" 'text
    Public ReadOnly Property Config_Pied As String = "" 'text
    Public ReadOnly Property Config_Data_Etab As Boolean 'bool
    Public ReadOnly Property Config_Data_Hote As Boolean 'bool
    Public ReadOnly Property Config_ImprimeTva As Boolean 'bool
    'Colonnes absentes du schéma 54 : valeurs par défaut si la table ne les a pas
    Public ReadOnly Property Config_PointsFidelite As Boolean 'bool
    Public ReadOnly Property Config_PointsFideliteMax As Integer 'int4
    Public ReadOnly Property Config_Synchro_SOL As Boolean 'bool
#End Region

    Private BDD As BddNpgsql

    Public Sub New(ByVal GlobalBDD As BddNpgsql)
        BDD = GlobalBDD
    End Sub

    Public Sub Charger(ByVal Etab_Id As Integer)

        Dim DataSet1 As New DataSet

        If BDD.ExecuteSelect("SELECT * FROM CFT_Config ", "Liste", DataSet1) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim Colonnes As DataColumnCollection = DataSet1.Tables("Liste").Columns
        For Each Ligne As DataRow In DataSet1.Tables("Liste").Rows
            If Convert.SiDbNull(Ligne("Etab_Id"), Convert.RetourDbNull.Zero) <> Etab_Id Then Continue For
            _Etab_Id = Etab_Id
            _Config_Entete = Convert.SiDbNull(Ligne("Config_Entete"), Convert.RetourDbNull.ChaineVide)
            _Config_Pied = Convert.SiDbNull(Ligne("Config_Pied"), Convert.RetourDbNull.ChaineVide)
            _Config_Data_Etab = Convert.SiDbNull(Ligne("Config_Data_Etab"), Convert.RetourDbNull.False)
            _Config_Data_Hote = Convert.SiDbNull(Ligne("Config_Data_Hote"), Convert.RetourDbNull.False)
            _Config_ImprimeTva = Convert.SiDbNull(Ligne("Config_ImprimeTva"), Convert.RetourDbNull.False)
            If Colonnes.Contains("Config_PointsFidelite") Then _Config_PointsFidelite = Convert.SiDbNull(Ligne("Config_PointsFidelite"), Convert.RetourDbNull.False)
            If Colonnes.Contains("Config_PointsFideliteMax") Then _Config_PointsFideliteMax = Convert.SiDbNull(Ligne("Config_PointsFideliteMax"), Convert.RetourDbNull.Zero)
            If Colonnes.Contains("Config_Synchro_SOL") Then _Config_Synchro_SOL = Convert.SiDbNull(Ligne("Config_Synchro_SOL"), Convert.RetourDbNull.False)
            Exit For
        Next

    End Sub

End Class
