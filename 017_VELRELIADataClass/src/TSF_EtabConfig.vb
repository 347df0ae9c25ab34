Imports VELRELIA.Database
Imports VELRELIA.Conversion
Imports System.Windows.Forms

''' <summary>
''' Configuration d'un établissement : TSF_Etab, ses infos (TSF_EtabInfos), sa configuration
''' (TSF_EtabConfig) et son espace numérique (INT_EtabEspaceNum).
''' </summary>
Public Class TSF_EtabConfig

#Region "GET"
    Public ReadOnly Property Etab_Id As Long 'numeric
    Public ReadOnly Property Etab_Nom As String = "" 'varchar(40)
    Public ReadOnly Property EtabInfos_Adr1 As String = "" 'varchar(40)
    Public ReadOnly Property EtabInfos_Adr2 As String = "" 'varchar(40)
    Public ReadOnly Property EtabInfos_Cp As String = "" 'char(6)
    Public ReadOnly Property EtabInfos_Ville As String = "" 'varchar(30)
    Public ReadOnly Property EtabInfos_Tel As String = "" 'varchar(20)
    Public ReadOnly Property EtabInfos_Fax As String = "" 'varchar(20)
    Public ReadOnly Property EtabInfos_Mail As String = "" 'varchar(50)
    Public ReadOnly Property EtabInfos_Num_Etab As String = "" 'char(8)
    Public ReadOnly Property EtabInfos_Code_2p5 As String = "" 'char(4)
    Public ReadOnly Property EtabInfos_Couleur As Integer 'int4
    Public ReadOnly Property EtabConfig_Look_Vacances As Boolean 'bool
    Public ReadOnly Property EtabConfig_Codage As String = "" 'char(1)
    Public ReadOnly Property EtabConfig_Codage_Multi As Boolean 'bool
    Public ReadOnly Property EtabConfig_Save_Tentative As Boolean 'bool
    Public ReadOnly Property EtabConfig_J_Ouvres As Integer 'int2 : bit 1 dimanche, 2 lundi, ... 7 samedi
    Public ReadOnly Property EtabEspaceNum_Login As String = "" 'varchar(4)
    Public ReadOnly Property EtabEspaceNum_Pwd As String = "" 'varchar(20)
    Public ReadOnly Property EtabEspaceNum_DateLastSynchro As DateTime 'timestamp
    Public ReadOnly Property EtabEspaceNum_BorneReserv As Integer 'int2
    Public ReadOnly Property EtabEspaceNum_AutorisePaiement As Boolean 'bool
    Public ReadOnly Property EtabEspaceNum_AuroriseReserv As Boolean 'bool (EtabEspaceNum_AutoriseReserv)
#End Region

    Private BDD As BddNpgsql

    Public Sub New(ByVal GlobalBDD As BddNpgsql)
        BDD = GlobalBDD
    End Sub

    Public Sub Charger(ByVal Etab_Id As Long)

        Dim DataSet1 As New DataSet
        Dim Requete As String

        _Etab_Id = Etab_Id

        Requete = "SELECT TSF_Etab.Etab_Id, Etab_Nom, "
        Requete &= "EtabInfos_Adr1, EtabInfos_Adr2, EtabInfos_Cp, EtabInfos_Ville, EtabInfos_Tel, EtabInfos_Fax, EtabInfos_Mail, "
        Requete &= "EtabInfos_Num_Etab, EtabInfos_Code_2p5, EtabInfos_Couleur, "
        Requete &= "EtabConfig_Look_Vacances, EtabConfig_Codage, EtabConfig_Codage_Multi, EtabConfig_Save_Tentative, EtabConfig_J_Ouvres, "
        Requete &= "EtabEspaceNum_Login, EtabEspaceNum_Pwd, EtabEspaceNum_DateLastSynchro, EtabEspaceNum_BorneReserv, "
        Requete &= "EtabEspaceNum_AutorisePaiement, EtabEspaceNum_AutoriseReserv "
        Requete &= "FROM TSF_Etab "
        Requete &= "LEFT JOIN TSF_EtabInfos ON TSF_Etab.EtabInfos_Id = TSF_EtabInfos.EtabInfos_Id "
        Requete &= "LEFT JOIN TSF_EtabConfig ON TSF_Etab.Etab_Id = TSF_EtabConfig.Etab_Id "
        Requete &= "LEFT JOIN INT_EtabEspaceNum ON TSF_Etab.Etab_Id = INT_EtabEspaceNum.Etab_Id "

        If BDD.ExecuteSelect(Requete, "Liste", DataSet1) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        For Each Ligne As DataRow In DataSet1.Tables("Liste").Rows
            If CLng(Ligne("Etab_Id")) <> Etab_Id Then Continue For
            _Etab_Nom = Convert.SiDbNull(Ligne("Etab_Nom"), Convert.RetourDbNull.ChaineVide)
            _EtabInfos_Adr1 = Convert.SiDbNull(Ligne("EtabInfos_Adr1"), Convert.RetourDbNull.ChaineVide)
            _EtabInfos_Adr2 = Convert.SiDbNull(Ligne("EtabInfos_Adr2"), Convert.RetourDbNull.ChaineVide)
            _EtabInfos_Cp = Convert.SiDbNull(Ligne("EtabInfos_Cp"), Convert.RetourDbNull.ChaineVide)
            _EtabInfos_Ville = Convert.SiDbNull(Ligne("EtabInfos_Ville"), Convert.RetourDbNull.ChaineVide)
            _EtabInfos_Tel = Convert.SiDbNull(Ligne("EtabInfos_Tel"), Convert.RetourDbNull.ChaineVide)
            _EtabInfos_Fax = Convert.SiDbNull(Ligne("EtabInfos_Fax"), Convert.RetourDbNull.ChaineVide)
            _EtabInfos_Mail = Convert.SiDbNull(Ligne("EtabInfos_Mail"), Convert.RetourDbNull.ChaineVide)
            _EtabInfos_Num_Etab = Convert.SiDbNull(Ligne("EtabInfos_Num_Etab"), Convert.RetourDbNull.ChaineVide)
            _EtabInfos_Code_2p5 = Convert.SiDbNull(Ligne("EtabInfos_Code_2p5"), Convert.RetourDbNull.ChaineVide)
            _EtabInfos_Couleur = Convert.SiDbNull(Ligne("EtabInfos_Couleur"), Convert.RetourDbNull.Zero)
            _EtabConfig_Look_Vacances = Convert.SiDbNull(Ligne("EtabConfig_Look_Vacances"), Convert.RetourDbNull.False)
            _EtabConfig_Codage = Convert.SiDbNull(Ligne("EtabConfig_Codage"), Convert.RetourDbNull.ChaineVide)
            _EtabConfig_Codage_Multi = Convert.SiDbNull(Ligne("EtabConfig_Codage_Multi"), Convert.RetourDbNull.False)
            _EtabConfig_Save_Tentative = Convert.SiDbNull(Ligne("EtabConfig_Save_Tentative"), Convert.RetourDbNull.False)
            _EtabConfig_J_Ouvres = Convert.SiDbNull(Ligne("EtabConfig_J_Ouvres"), Convert.RetourDbNull.Zero)
            _EtabEspaceNum_Login = Convert.SiDbNull(Ligne("EtabEspaceNum_Login"), Convert.RetourDbNull.ChaineVide)
            _EtabEspaceNum_Pwd = Convert.SiDbNull(Ligne("EtabEspaceNum_Pwd"), Convert.RetourDbNull.ChaineVide)
            _EtabEspaceNum_DateLastSynchro = Convert.SiDbNull(Ligne("EtabEspaceNum_DateLastSynchro"), Convert.RetourDbNull.Nothing)
            _EtabEspaceNum_BorneReserv = Convert.SiDbNull(Ligne("EtabEspaceNum_BorneReserv"), Convert.RetourDbNull.Zero)
            _EtabEspaceNum_AutorisePaiement = Convert.SiDbNull(Ligne("EtabEspaceNum_AutorisePaiement"), Convert.RetourDbNull.False)
            _EtabEspaceNum_AuroriseReserv = Convert.SiDbNull(Ligne("EtabEspaceNum_AutoriseReserv"), Convert.RetourDbNull.False)
            Exit For
        Next

    End Sub

End Class
