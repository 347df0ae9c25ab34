Imports Xunit
Imports VELRELIA.Global
Imports VELRELIA.Monnayeur

' 030 : le monnayeur d'une borne (contrôle MEI_CF7000 sur un rendeur branché, stand-in du SDK) ;
' 081 : le banc de test des techniciens (Verif2).
Public Class MonnayeurTests

    Private Shared Sub Attendre(ByVal Fin As Func(Of Boolean), ByVal Secondes As Integer)
        Dim Limite As Date = Now.AddSeconds(Secondes)
        While Not Fin() AndAlso Now < Limite
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

    ' Vente à montant fixe de 1,50 € : la borne ouvre le monnayeur et lance la transaction, l'hôte
    ' insère une pièce de 2 € ; la vente est validée seule, 0,50 € rendu depuis les tubes, le
    ' crédit de 150 écrit au journal (TSC_Journal) sur le compte self de l'hôte, et EndTransaction
    ' signale le succès.
    <Fact>
    Public Sub VenteEnEspecesCrediteLeCompteDeLHote()
        ModulesTests.Demarrer()
        Dim Nettoyer = Sub() ModulesTests.Executer("DELETE FROM TSC_JournalEncaiss WHERE Journal_Id IN (SELECT Journal_Id FROM TSC_Journal WHERE Journal_Piece IN (SELECT Journal_Piece FROM TSC_Journal WHERE Hote_Id = 903001))",
                                                      "DELETE FROM TSC_Journal WHERE Journal_Piece IN (SELECT Journal_Piece FROM TSC_Journal WHERE Hote_Id = 903001)",
                                                      "DELETE FROM TSC_CptAffect WHERE CptAffect_Id = 903001", "DELETE FROM TSC_Compte WHERE Compte_Id = 903001", "DELETE FROM TSF_Hote WHERE Hote_Id = 903001")
        Nettoyer()
        ModulesTests.Executer("INSERT INTO TSC_Compte (Compte_Id, Compte_Cpt_Affect, Compte_Lib) VALUES (903001, '4119', 'Self élèves monnayeur')",
                              "INSERT INTO TSC_CptAffect (CptAffect_Id, Etab_Id, Compte_Id, CptAffect_Application) VALUES (903001, 1, 903001, " & CInt(CompteAffecte.SelfEleves) & ")",
                              "INSERT INTO TSF_Hote (Hote_Id, Etab_Id, Hote_EleCom, Hote_EleNom, Hote_ElePre, Hote_Mode) VALUES (903001, 1, " & CInt(TypeHote.Eleve) & ", 'ZZMONNAYEUR', 'Un', " & CInt(Mode.Argent) & ")")
        Dim Borne As New Form With {.Size = New Size(800, 620)}
        Dim Changeur As New MEI.Coins.Changeur(2D, 5, 1D, 5, 0.5D, 5, 0.2D, 5)
        MEI.Coins.CF7XXX.Peripherique = Changeur
        Try
            Dim Monnayeur As New MEI_CF7000 With {.ShowBoutons = False, .Appli_Id = Appli.Self, .Etab_Id = 1, .Hote_Id = 903001, .Hote_Elecom = TypeHote.Eleve, .TypeEncaissement = Journal.TypeEncaiss.Encaissement}
            Dim Fin As EndTransactionEventArgs = Nothing
            Dim Erreurs As New List(Of String)
            AddHandler Monnayeur.EndTransaction, Sub(s, e) Fin = e
            AddHandler Monnayeur.ErrorMessage, Sub(m) Erreurs.Add(m)
            Borne.Controls.Add(Monnayeur)
            Borne.Show()
            Application.DoEvents()

            Monnayeur.OpenDialogue()
            Assert.True(Monnayeur.StartTransaction(150))
            Assert.True(Changeur.InsererPiece(2D))
            Attendre(Function() Fin IsNot Nothing, 20)

            Assert.Empty(Erreurs)
            Assert.NotNull(Fin)
            Assert.True(Fin.Succes)
            Assert.Equal(1.5D, Fin.Montant)
            Assert.Equal(150, CInt(ModulesTests.Valeur("SELECT Journal_Mnt_Credit FROM TSC_Journal WHERE Hote_Id = 903001 AND Compte_Id = 903001")))
            ' La vente finie, le monnayeur est refermé
            Assert.Equal(modData.EtatMonnayeur.NonDisponible, Monnayeur.GetEtat())
        Finally
            MEI.Coins.CF7XXX.Peripherique = Nothing
            Borne.Close()
            Nettoyer()
        End Try
    End Sub

End Class
