Imports Xunit
Imports VELRELIA.Global

' Espace numérique (042/043) sur la base locale, démarré comme le programme (GlobalInit) ; les
' lignes écrites par les essais sont annulées (transaction) à la fin de chacun.
Public Class EspaceNumTests

    Private Shared Sub Demarrer()
        Dim Dossier As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "VELRELIAEspaceNumTests")
        System.IO.Directory.CreateDirectory(Dossier)
        Dim Cfg As New VELRELIA.Config.XMLConfig(System.IO.Path.Combine(Dossier, "TS.CFG"))
        Cfg.SetValue("sCheminLocal", Dossier)
        Cfg.SetValue("sIpServerBDD", "127.0.0.1")
        Cfg.SetValue("sPortServerBDD", "5432")
        Variables._ConfigDir = Dossier
        Assert.True(GlobalInit.InitGlobalConfigTS())
        Assert.True(GlobalInit.InitConnexionBDD(False), Variables.BDD.ErrorMessage)
        Variables.User_Id = 1
        Variables.User_Nom = "admin"
        Assert.True(GlobalInit.InitGlobalData("TS", True))
    End Sub

    Private Shared Sub Executer(ByVal Sql As String)
        Assert.True(Variables.BDD.ExecuteInsert(Sql, False), Variables.BDD.ErrorMessage)
    End Sub

    ' Identifiants de l'espace numérique générés pour un hôte (050, 026, 074), puis remis à zéro.
    <Fact>
    Public Sub IdentifiantsGeneresPuisRemisAZero()
        Demarrer()
        Dim BDD = Variables.BDD
        Assert.True(BDD.Open() AndAlso BDD.BeginTransaction(False), BDD.ErrorMessage)
        Try
            Executer("INSERT INTO INT_EtabEspaceNum (EtabEspaceNum_Id, Etab_Id, EtabEspaceNum_Login, EtabEspaceNum_Pwd, EtabEspaceNum_AutorisePaiement, EtabEspaceNum_AutoriseReserv) VALUES (900, 1, '', '', True, True)")
            Executer("INSERT INTO TSF_HoteInfos (HoteInfos_Id, HoteInfos_Mail1) VALUES (900, 'famille@exemple.fr')")
            Executer("INSERT INTO TSF_Hote (Hote_Id, Etab_Id, HoteInfos_Id, Hote_EleCom, Hote_EleNom, Hote_ElePre, Hote_Mode) VALUES (900, 1, 900, " & CInt(TypeHote.Eleve) & ", 'durand', 'Paul', " & CInt(Mode.Argent) & ")")
            Executer("INSERT INTO INT_HoteEspaceNum (HoteEspaceNum_Id, Hote_Id, HoteEspaceNum_DataEnvoye) VALUES (900, 900, True)")

            Dim Traitement As New VELRELIA.EspaceNum.Traitement With {.Hote_Id = 900}
            Traitement.GenererLoginPwd()
            Dim ds As New DataSet
            Assert.True(BDD.ExecuteSelect("SELECT * FROM INT_HoteEspaceNum WHERE Hote_Id = 900", "H", ds, False), BDD.ErrorMessage)
            Dim Row As DataRow = ds.Tables(0).Rows(0)
            Assert.Equal("0001Dp900", Row("HoteEspaceNum_Login"))
            Assert.Equal(8, CStr(Row("HoteEspaceNum_Pwd")).Length)
            Assert.True(CBool(Row("HoteEspaceNum_AutorisePaiement")))
            Assert.True(CBool(Row("HoteEspaceNum_AutoriseReserv")))

            ' Un identifiant déjà donné reste le même
            Traitement.GenererLoginPwd()
            ds = New DataSet
            Assert.True(BDD.ExecuteSelect("SELECT * FROM INT_HoteEspaceNum WHERE Hote_Id = 900", "H", ds, False), BDD.ErrorMessage)
            Assert.Equal(Row("HoteEspaceNum_Pwd"), ds.Tables(0).Rows(0)("HoteEspaceNum_Pwd"))

            Traitement.RazLoginPwd()
            ds = New DataSet
            Assert.True(BDD.ExecuteSelect("SELECT * FROM INT_HoteEspaceNum WHERE Hote_Id = 900", "H", ds, False), BDD.ErrorMessage)
            Row = ds.Tables(0).Rows(0)
            Assert.False(CBool(Row("HoteEspaceNum_AutorisePaiement")))
            Assert.False(CBool(Row("HoteEspaceNum_AutoriseReserv")))
            Assert.False(CBool(Row("HoteEspaceNum_DataEnvoye")))
        Finally
            BDD.RollbackTransaction(False)
            BDD.Close()
        End Try
    End Sub

End Class
