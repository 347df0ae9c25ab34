Imports Xunit
Imports VELRELIA.Global
Imports VELRELIA.ControlsLook
Imports VELRELIA.TSGlobal
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid

' 074 : les oppositions et les quotas (Fichier > Opposition, Fichier > Quota), menés comme une
' personne le ferait, sur la base locale, les fenêtres ouvertes comme 072 les ouvre.
Public Class TSGlobalOppositionTests

    Private Shared Sub Effacer()
        ModulesTests.Executer("DELETE FROM TSF_Opposition WHERE Hote_Id BETWEEN 990600 AND 990699", "DELETE FROM TSF_Quota WHERE Hote_Id BETWEEN 990600 AND 990699", _
                              "DELETE FROM TSF_HoteProfil WHERE Hote_Id BETWEEN 990600 AND 990699", "DELETE FROM TSF_Hote WHERE Hote_Id BETWEEN 990600 AND 990699", _
                              "DELETE FROM TSF_OppositionRaison WHERE OppositionRaison_Libelle LIKE 'ZZOPP%'")
    End Sub

    Private Shared Sub Fermer(ByVal ParamArray Fenetres() As Form)
        For Each f As Form In Fenetres.Concat(Application.OpenForms.OfType(Of VELRELIA.Forms.frmRapport)).ToList()
            f.Dispose()
        Next
        Effacer()
        TSGlobalTests.Nettoyer()
    End Sub

    ''' <summary>
    ''' Mène les boîtes : la boîte de saisie (Saisie) est remplie une fois par Saisir, l'hôte est coché
    ''' dans la sélection des hôtes, les questions ont Oui ; les autres boîtes sont relevées et fermées.
    ''' </summary>
    Private Shared Function Mener(ByVal Messages As List(Of String), ByVal Saisie As Type, ByVal Saisir As Action(Of Form), ByVal Hote_Id As Integer) As Timer
        Dim EnCours As Boolean
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each b As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If Not b.Visible OrElse Not b.Modal Then Continue For
                                   If TypeOf b Is VELRELIA.Forms.frmHoteSelect Then
                                       Dim grd As DataGridView = b.Controls.OfType(Of DataGridView)().First()
                                       If grd.DataSource Is Nothing Then Continue For
                                       For Each r As DataRowView In CType(grd.DataSource, DataView)
                                           If CInt(r("Hote_Id")) = Hote_Id Then r("Selection") = True : r.EndEdit()
                                       Next
                                       b.Controls.OfType(Of Button)().First(Function(x) x.Text = "OK").PerformClick()
                                   ElseIf b.GetType Is Saisie Then
                                       If EnCours Then Continue For
                                       EnCours = True
                                       ' Hors de la minuterie, qui mène ainsi la sélection des hôtes que la boîte ouvre.
                                       b.BeginInvoke(Sub()
                                                         Saisir(b)
                                                         If b.Visible AndAlso b.DialogResult = DialogResult.None Then Messages.Add(b.Name & " reste ouverte") : b.Close()
                                                     End Sub)
                                   Else
                                       Messages.Add(b.GetType.Name & ": " & String.Join(" ", b.Controls.Cast(Of Control).Select(Function(c) c.Text)))
                                       Dim Oui As Button = TSGlobalTests.AllButtons(b).FirstOrDefault(Function(x) x.Text.Replace("&", "") = "Oui")
                                       If Oui IsNot Nothing Then Oui.PerformClick() Else b.Close()
                                   End If
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    Private Shared Function Ligne(ByVal grd As TS_Grid, ByVal Hote_Id As Integer) As UltraGridRow
        Return grd.Rows.Cast(Of UltraGridRow).FirstOrDefault(Function(r) CInt(r.Cells("Hote_Id").Value) = Hote_Id)
    End Function

    ' Fichier > Opposition, Ajouter : l'application et l'usage proposés, une raison de la liste, la
    ' date de début, sans date de fin, l'hôte choisi, OK : l'opposition est écrite et listée ; la ligne choisie,
    ' Supprimer (Oui) : l'opposition est levée.
    <Fact>
    Public Sub OppositionMiseListeeEtLevee()
        TSGlobalTests.Fixtures()
        Effacer()
        ModulesTests.Executer(TSGlobalTests.Hote(990601, "ZZOPPNOM"), "INSERT INTO TSF_OppositionRaison (OppositionRaison_Id, OppositionRaison_Libelle) VALUES (990601, 'ZZOPP carte perdue')")
        Dim Messages As New List(Of String)
        Dim fMain As New TSGlobalTests.FenetreTS
        Variables.fMain = fMain
        Dim f As New frmOpposition
        Try
            Using t As Timer = Mener(Messages, GetType(frmHoteOpposition), Sub(b)
                                                                               TSGlobalTests.Champ(Of UltraCombo)(b, "cboRaison").Value = 990601D
                                                                               TSGlobalTests.Champ(Of UltraDateTimeEditor)(b, "dtDateDebut").Value = Today
                                                                               TSGlobalTests.Champ(Of UltraDateTimeEditor)(b, "dtDateFin").Value = Nothing
                                                                               TSGlobalTests.Clic(b, "cmdSelectHote")
                                                                               TSGlobalTests.Clic(b, "cmdOk")
                                                                           End Sub, 990601)
                ModulesTests.Ouvrir(fMain, f)
                Dim Boutons As TS_BoutonsEditDetail = TSGlobalTests.Champ(Of TS_BoutonsEditDetail)(f, "BoutonsOpposition")
                Boutons.PerformAjouterClick()
                Application.DoEvents()
                Assert.True(Messages.Count = 0, String.Join(" | ", Messages))
                Assert.Equal(1L, CLng(ModulesTests.Valeur("SELECT COUNT(*) FROM TSF_Opposition WHERE Hote_Id = 990601 AND Opposition_Raison = 'ZZOPP carte perdue' AND Opposition_Debut = CURRENT_DATE AND Opposition_Fin IS NULL")))
                Dim grd As TS_Grid = TSGlobalTests.Champ(Of TS_Grid)(f, "grdOpposition")
                Dim l As UltraGridRow = Ligne(grd, 990601)
                Assert.NotNull(l)
                Assert.Equal("ZZOPP carte perdue", CStr(l.Cells("Opposition_Raison").Value))
                grd.Selected.Rows.Clear()
                l.Selected = True
                Boutons.PerformSupprimerClick()
                Application.DoEvents()
                Assert.True(Messages.Count = 1, String.Join(" | ", Messages))
            End Using
            Assert.Equal(0L, CLng(ModulesTests.Valeur("SELECT COUNT(*) FROM TSF_Opposition WHERE Hote_Id = 990601")))
            Assert.Null(Ligne(TSGlobalTests.Champ(Of TS_Grid)(f, "grdOpposition"), 990601))
        Finally
            Fermer(f, fMain)
        End Try
    End Sub

    ' Fiche de l'hôte, bouton Opposition : l'onglet Configuration > Opposition et une ligne ajoutée
    ' (l'application proposée, tous usages, début ce jour), une raison nouvelle, Valider (Oui pour
    ' garder la raison) : l'opposition et la raison sont écrites.
    <Fact>
    Public Sub OppositionPoseeDepuisLaFiche()
        TSGlobalTests.Fixtures()
        Effacer()
        ModulesTests.Executer(TSGlobalTests.Hote(990603, "ZZOPPFICHE"))
        Dim Messages As New List(Of String)
        Dim fMain As New TSGlobalTests.FenetreTS
        Variables.fMain = fMain
        Dim f As New frmHote
        Try
            Using t As Timer = Mener(Messages, GetType(frmHoteOpposition), Nothing, 990603)
                f.Hote_EleCom = TypeHote.Eleve
                ModulesTests.Ouvrir(fMain, f)
                f.ChargeHote(1, 990603)
                Application.DoEvents()
                TSGlobalTests.Champ(Of Button)(f, "cmdOpposition").PerformClick()
                Dim grd As TS_Grid = TSGlobalTests.Champ(Of TS_Grid)(f, "grdOpposition")
                grd.Rows(grd.Rows.Count - 1).ChildBands(0).Rows(0).Cells("Opposition_Raison").Value = "ZZOPP fiche"
                grd.UpdateData()
                TSGlobalTests.Champ(Of TS_BoutonsEditDetail)(f, "BoutonsOpposition").PerformValiderClick()
                Application.DoEvents()
                ' La raison nouvelle est ajoutée à la liste des raisons (Oui).
                Assert.True(Messages.Count = 1 AndAlso Messages(0).Contains("Insert opposition raison"), String.Join(" | ", Messages))
            End Using
            Assert.Equal(1L, CLng(ModulesTests.Valeur("SELECT COUNT(*) FROM TSF_Opposition WHERE Hote_Id = 990603 AND Appli_Id = 1 AND Opposition_Usage = 0 AND Opposition_Raison = 'ZZOPP fiche' AND Opposition_Debut = CURRENT_DATE")))
            Assert.Equal(1L, CLng(ModulesTests.Valeur("SELECT COUNT(*) FROM TSF_OppositionRaison WHERE OppositionRaison_Libelle = 'ZZOPP fiche'")))
        Finally
            Fermer(f, fMain)
        End Try
    End Sub

    ' Fichier > Quota, Ajouter : l'application et l'usage proposés, la période, une quantité, l'hôte
    ' choisi, OK : le quota est écrit et listé ; Calculer montre ce qu'il en reste.
    <Fact>
    Public Sub QuotaPoseEtListe()
        TSGlobalTests.Fixtures()
        Effacer()
        ModulesTests.Executer(TSGlobalTests.Hote(990602, "ZZOPPQUOTA"))
        Dim Messages As New List(Of String)
        Dim fMain As New TSGlobalTests.FenetreTS
        Variables.fMain = fMain
        Dim f As New frmQuota
        Try
            Using t As Timer = Mener(Messages, GetType(frmHoteQuota), Sub(b)
                                                                          TSGlobalTests.Champ(Of UltraDateTimeEditor)(b, "dtDateDebut").Value = Today
                                                                          TSGlobalTests.Champ(Of UltraDateTimeEditor)(b, "dtDateFin").Value = Today.AddDays(30)
                                                                          TSGlobalTests.Champ(Of Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit)(b, "txtQuantite").Value = 5
                                                                          TSGlobalTests.Clic(b, "cmdSelectHote")
                                                                          TSGlobalTests.Clic(b, "cmdOk")
                                                                      End Sub, 990602)
                ModulesTests.Ouvrir(fMain, f)
                TSGlobalTests.Champ(Of TS_BoutonsEditDetail)(f, "BoutonsQuota").PerformAjouterClick()
                Application.DoEvents()
                Assert.True(Messages.Count = 0, String.Join(" | ", Messages))
                Assert.Equal(1L, CLng(ModulesTests.Valeur("SELECT COUNT(*) FROM TSF_Quota WHERE Hote_Id = 990602 AND Appli_Id = 1 AND Quota_Usage = 3 AND Quota_Qte = 5 AND Quota_Mnt IS NULL AND Quota_Debut = CURRENT_DATE AND Quota_Fin = CURRENT_DATE + 30")))
                Dim grd As TS_Grid = TSGlobalTests.Champ(Of TS_Grid)(f, "grdQuota")
                Dim l As UltraGridRow = Ligne(grd, 990602)
                Assert.NotNull(l)
                Assert.Equal("5", CStr(l.Cells("Quota_Mnt").Value).Trim)
                TSGlobalTests.Clic(f, "cmdCalculQuota")
                Assert.Equal("5", CStr(l.Cells("ResteEtat").Value))
            End Using
        Finally
            Fermer(f, fMain)
        End Try
    End Sub

End Class
