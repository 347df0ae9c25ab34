Imports System.IO
Imports System.Reflection
Imports Xunit
Imports VELRELIA.Global

' 078 : le self, mené sur la base locale : les fenêtres comme 072 les
' ouvre (AfficherForm : création, ChargeFeuille).
Public Class RestoTests

    Private Shared Sub Demarrer()
        Dim Dossier As String = Path.Combine(Path.GetTempPath(), "VELRELIARestoTests")
        Directory.CreateDirectory(Dossier)
        Dim Cfg As New VELRELIA.Config.XMLConfig(Path.Combine(Dossier, "TS.CFG"))
        Cfg.SetValue("sCheminLocal", Dossier)
        Cfg.SetValue("sIpServerBDD", "127.0.0.1")
        Cfg.SetValue("sPortServerBDD", "5432")
        Variables._ConfigDir = Dossier
        Assert.True(GlobalInit.InitGlobalConfigTS())
        Assert.True(GlobalInit.InitConnexionBDD(False), Variables.BDD.ErrorMessage)
        Variables.User_Id = 1
        Variables.User_Nom = "admin"
        Assert.True(GlobalInit.InitGlobalData("TS", True))
        GlobalInit.InitGlobalDroit()
    End Sub

    ''' <summary>Ferme les boîtes modales (messages, rapport) et relève leur texte.</summary>
    Private Shared Function FermerBoites(ByVal Messages As List(Of String)) As Timer
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If Not f.Visible OrElse Not f.Modal Then Continue For
                                   Messages.Add(f.GetType.Name & ": " & String.Join(" ", f.Controls.Cast(Of Control).Select(Function(c) c.Text)))
                                   f.Close()
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    ''' <summary>Comme AfficherForm (072) : fille MDI de la fenêtre principale, ChargeFeuille.</summary>
    Private Shared Sub Ouvrir(ByVal fMain As Form, ByVal frm As VELRELIA.Forms.FormTS)
        fMain.IsMdiContainer = True
        fMain.Size = New Size(1024, 768)
        fMain.Show()
        frm.MdiParent = fMain
        frm.ChargeFeuille()
        frm.Size = New Size(1000, 700)
        Application.DoEvents()
    End Sub

    Private Shared Function Valeur(ByVal sql As String) As Object
        Dim ds As DataSet = Nothing
        Assert.True(Variables.BDD.ExecuteSelect(sql, "t", ds), Variables.BDD.ErrorMessage)
        If ds.Tables(0).Rows.Count = 0 Then Return Nothing
        Return ds.Tables(0).Rows(0)(0)
    End Function

    Private Shared Sub Executer(ByVal ParamArray Sql() As String)
        For Each s As String In Sql
            Assert.True(Variables.BDD.ExecuteCommandParam(s), Variables.BDD.ErrorMessage)
        Next
    End Sub

    Private Shared ReadOnly Nettoyer() As String = { _
        "DELETE FROM TSC_JournalResto WHERE Journal_Id IN (SELECT Journal_Id FROM TSC_Journal WHERE Hote_Id IN (990501, 990502))", _
        "DELETE FROM TSC_Journal WHERE Hote_Id IN (990501, 990502)", "DELETE FROM TSC_HoteCompteSolde WHERE Hote_Id IN (990501, 990502)", _
        "DELETE FROM TSF_Hote WHERE Hote_Id IN (990501, 990502)", _
        "DELETE FROM TSC_CptAffect WHERE CptAffect_Id IN (990501, 990502)", "DELETE FROM TSC_Compte WHERE Compte_Id IN (990501, 990502)"}

    ''' <summary>
    ''' Le débit manuel collectif de frmSelf (le choix de frmHotePassage validé : DMM rempli, puis
    ''' DebitManuelCollectif) enregistre un passage au self pour chaque convive choisi.
    ''' </summary>
    <Fact>
    Public Sub DebitManuelCollectif_EnregistreLesPassages()
        Demarrer()
        Executer(Nettoyer)
        ' Les comptes du self des élèves de l'établissement (classe 4 et classe 7), que le débit lit.
        Executer("INSERT INTO TSC_Compte (Compte_Id, Compte_Cpt_Affect, Compte_Lib) VALUES (990501, '4111', 'Self élèves'), (990502, '7061', 'Repas élèves')", _
                 "INSERT INTO TSC_CptAffect (CptAffect_Id, Etab_Id, Compte_Id, CptAffect_Application) VALUES (990501, 1, 990501, " & CInt(CompteAffecte.SelfEleves) & "), (990502, 1, 990502, " & CInt(CompteAffecte.SelfEleves) & ")", _
                 "INSERT INTO TSF_Hote (Hote_Id, Etab_Id, Hote_EleCom, Hote_Mode, Hote_EleNom, Hote_ElePre) VALUES (990501, 1, 0, 0, 'ZZSELF', 'Un')", _
                 "INSERT INTO TSF_Hote (Hote_Id, Etab_Id, Hote_EleCom, Hote_Mode, Hote_EleNom, Hote_ElePre) VALUES (990502, 1, 0, 0, 'ZZSELF', 'Deux')")
        Dim Messages As New List(Of String)
        Dim t As Timer = FermerBoites(Messages)
        Dim fMain As New Form
        Try
            Dim frm As New VELRELIA.TSResto.frmSelf
            Ouvrir(fMain, frm)
            frm.DMM = Nothing
            frm.DMM.Values = "990501,990502".Split(","c)
            frm.DMM.Date_Action = Date.Today.AddHours(12)
            frm.DMM.Usage = Usage.Dejeuner
            frm.DMM.Borne = 1
            frm.DMM.Nombre = 1
            frm.DMM.Detail = "Test débit collectif"
            GetType(VELRELIA.TSResto.frmSelf).GetMethod("DebitManuelCollectif", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frm, Nothing)
            Application.DoEvents()

            Assert.True(frm.DMM.Succes, String.Join(" | ", Messages))
            ' Un passage s'écrit en deux lignes du journal (compte de classe 4 et de classe 7), d'un même numéro de série.
            Assert.True(Valeur("SELECT COUNT(DISTINCT Journal_Num_Serie) FROM TSC_Journal WHERE Hote_Id = 990501 AND Journal_Acte = " & CInt(Acte.Self)).ToString = "1", String.Join(" | ", Messages))
            Assert.Equal(1L, CLng(Valeur("SELECT COUNT(DISTINCT Journal_Num_Serie) FROM TSC_Journal WHERE Hote_Id = 990502 AND Journal_Acte = " & CInt(Acte.Self))))
        Finally
            t.Stop()
            fMain.Close()
            Executer(Nettoyer)
        End Try
    End Sub

End Class
