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

    ''' <summary>
    ''' Comme la borne : le contrôle dans sa fenêtre, le rendeur branché, OpenDialogue puis une vente
    ''' à prix fixe de Prix centimes ; l'hôte 903001 (établissement 903001, à part des autres tests) insère Piece. Rend la fin de transaction et les erreurs reçues.
    ''' </summary>
    Private Shared Function Vendre(ByVal Monnayeur As MEI_CF7000, ByVal Prix As Integer, ByVal Piece As Decimal, ByVal Erreurs As List(Of String)) As EndTransactionEventArgs
        Dim Borne As New Form With {.Size = New Size(800, 620)}
        Dim Changeur As New MEI.Coins.Changeur(2D, 5, 1D, 5, 0.5D, 5, 0.2D, 5)
        Dim Fin As EndTransactionEventArgs = Nothing
        MEI.Coins.CF7XXX.Peripherique = Changeur
        Try
            Monnayeur.ShowBoutons = False
            Monnayeur.Appli_Id = Appli.Self
            Monnayeur.Etab_Id = 903001
            Monnayeur.Hote_Id = 903001
            Monnayeur.Hote_Elecom = TypeHote.Eleve
            AddHandler Monnayeur.EndTransaction, Sub(s, e) Fin = e
            AddHandler Monnayeur.ErrorMessage, Sub(m) Erreurs.Add(m)
            Borne.Controls.Add(Monnayeur)
            Borne.Show()
            Application.DoEvents()
            Monnayeur.OpenDialogue()
            Assert.True(Monnayeur.StartTransaction(Prix))
            Assert.True(Changeur.InsererPiece(Piece))
            Attendre(Function() Fin IsNot Nothing OrElse Erreurs.Count > 0, 20)
            ' La borne reste ouverte après la vente : le timer du contrôle ne doit plus rien lire
            Attendre(Function() False, 2)
            Return Fin
        Finally
            MEI.Coins.CF7XXX.Peripherique = Nothing
            Borne.Close()
        End Try
    End Function

    Private Shared Sub Nettoyer()
        ModulesTests.Executer("DELETE FROM TSC_JournalEncaiss WHERE Journal_Id IN (SELECT Journal_Id FROM TSC_Journal WHERE Journal_Piece IN (SELECT Journal_Piece FROM TSC_Journal WHERE Hote_Id = 903001))",
                              "DELETE FROM TSC_Journal WHERE Journal_Piece IN (SELECT Journal_Piece FROM TSC_Journal WHERE Hote_Id = 903001)",
                              "DELETE FROM TSC_CptAffect WHERE CptAffect_Id = 903001", "DELETE FROM TSC_Compte WHERE Compte_Id = 903001", "DELETE FROM TSF_Hote WHERE Hote_Id = 903001")
    End Sub

    ' Vente à montant fixe de 1,50 € : une pièce de 2 € valide la vente seule, 0,50 € est rendu, le
    ' crédit de 150 est écrit au journal (TSC_Journal) sur le compte self de l'hôte, EndTransaction
    ' signale le succès et le monnayeur est refermé.
    <Fact>
    Public Sub VenteEnEspecesCrediteLeCompteDeLHote()
        ModulesTests.Demarrer()
        Nettoyer()
        ModulesTests.Executer("INSERT INTO TSC_Compte (Compte_Id, Compte_Cpt_Affect, Compte_Lib) VALUES (903001, '4119', 'Self élèves monnayeur')",
                              "INSERT INTO TSC_CptAffect (CptAffect_Id, Etab_Id, Compte_Id, CptAffect_Application) VALUES (903001, 903001, 903001, " & CInt(CompteAffecte.SelfEleves) & ")",
                              "INSERT INTO TSF_Hote (Hote_Id, Etab_Id, Hote_EleCom, Hote_EleNom, Hote_ElePre, Hote_Mode) VALUES (903001, 903001, " & CInt(TypeHote.Eleve) & ", 'ZZMONNAYEUR', 'Un', " & CInt(Mode.Argent) & ")")
        Try
            Dim Monnayeur As New MEI_CF7000 With {.TypeEncaissement = Journal.TypeEncaiss.Encaissement}
            Dim Erreurs As New List(Of String)
            Dim Fin = Vendre(Monnayeur, 150, 2D, Erreurs)

            Assert.Empty(Erreurs)
            Assert.NotNull(Fin)
            Assert.True(Fin.Succes)
            Assert.Equal(1.5D, Fin.Montant)
            Assert.Equal(150, CInt(ModulesTests.Valeur("SELECT Journal_Mnt_Credit FROM TSC_Journal WHERE Hote_Id = 903001 AND Compte_Id = 903001")))
            Assert.Equal(modData.EtatMonnayeur.NonDisponible, Monnayeur.GetEtat())
        Finally
            Nettoyer()
        End Try
    End Sub

    ' Une fin de transaction qui échoue (ici le reçu : une carte PIC sans objet transaction) lève
    ' ErrorMessage dans MonnayeurBase ; l'hôte, abonné à l'événement du MEI_CF7000 qui le masque,
    ' doit l'entendre, faute de quoi la borne attend une fin qui ne vient jamais.
    <Fact>
    Public Sub ErreurDeFinDeTransactionParvientALHote()
        ModulesTests.Demarrer()
        Dim Monnayeur As New MEI_CF7000 With {.PIC = New VELRELIA.DriverPIC.CartePIC()}
        Dim Erreurs As New List(Of String)
        Dim Fin = Vendre(Monnayeur, 100, 1D, Erreurs)

        Assert.Null(Fin)
        Assert.Single(Erreurs)
    End Sub

    ''' <summary>
    ''' Verif2 comme Sub Main l'ouvre, dans un dossier de travail à lui (Verif2.cfg y est créé) ;
    ''' Mener conduit la fenêtre, puis elle est fermée et la configuration globale rendue.
    ''' </summary>
    Private Shared Sub Verif2(ByVal Mener As Action(Of Form))
        Dim Dossier As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "VELRELIAVerif2Tests")
        System.IO.Directory.CreateDirectory(Dossier)
        Dim Avant As String = Environment.CurrentDirectory
        Dim Cfg = Variables.ConfigEVROTEC
        Dim Messages As New List(Of String)
        Dim t = ModulesTests.FermerBoites(Messages)
        Environment.CurrentDirectory = Dossier
        Dim f As New Global.Verif2.frmMain()
        Try
            f.Show()
            Application.DoEvents()
            Assert.Empty(Messages)
            Mener(f)
        Finally
            f.Close()
            t.Stop()
            Environment.CurrentDirectory = Avant
            Variables.ConfigEVROTEC = Cfg
        End Try
    End Sub

    ' 081, onglet Configuration : F9 détecte les cartes PIC sur le port choisi ; sans bus PIC sur
    ' ce port, le message de détection le dit en rouge.
    <Fact>
    Public Sub Verif2DetectionSansBusPIC()
        Verif2(Sub(f)
                   Dim Message = ModulesTests.Ctrl(Of Label)(f, "lblLastDetect")
                   ModulesTests.Ctrl(Of ComboBox)(f, "cboCOMLecteur").Text = "COM9"
                   ModulesTests.Ctrl(Of Button)(f, "cmdDetecter").PerformClick()
                   Assert.Contains("COM 9", Message.Text)
                   Assert.Equal(Color.Red, Message.ForeColor)
                   Assert.True(ModulesTests.Ctrl(Of Button)(f, "cmdDetecter").Enabled)
               End Sub)
    End Sub

    ' 081, onglet Monnayeur : l'ouverture d'un monnayeur absent (NRI C2 par USB, Coinco par le
    ' pilote MDB) le dit dans le journal et rend les boutons pour un autre essai.
    <Fact>
    Public Sub Verif2MonnayeurAbsent()
        Verif2(Sub(f)
                   Dim Journal = ModulesTests.Ctrl(Of TextBox)(f, "txtLogMonnayeur")
                   Dim Ouvrir = ModulesTests.Ctrl(Of Button)(f, "cmdMonnayeurOpen")
                   Dim Choix = ModulesTests.Ctrl(Of ComboBox)(f, "cboMonnayeurSelect")
                   ModulesTests.Ctrl(Of TabControl)(f, "tabMain").SelectedTab = ModulesTests.Ctrl(Of TabPage)(f, "tabPageMonnayeur")
                   Assert.Equal("NRI C2", Choix.Text)
                   Ouvrir.PerformClick()
                   Assert.Contains("Ouverture des ports USB", Journal.Text)
                   Assert.Contains("Monnayeur hors service", Journal.Text)
                   Assert.True(Ouvrir.Enabled)
                   Choix.Enabled = True
                   Choix.SelectedIndex = 1
                   Journal.Clear()
                   Ouvrir.PerformClick()
                   Assert.Contains("cai_mdb_w32", Journal.Text)
                   Assert.True(Ouvrir.Enabled AndAlso Choix.Enabled)
               End Sub)
    End Sub

    ' 081, onglets Carte bancaire et Lecteur portable : le CAD30 et le Zebex absents de leur port.
    <Fact>
    Public Sub Verif2CarteBancaireEtLecteurPortableAbsents()
        Verif2(Sub(f)
                   Dim Onglets = ModulesTests.Ctrl(Of TabControl)(f, "tabMain")
                   Onglets.SelectedTab = ModulesTests.Ctrl(Of TabPage)(f, "tabPageCB")
                   ModulesTests.Ctrl(Of ComboBox)(f, "cboCOMCarteBleue").Text = "COM9"
                   ModulesTests.Ctrl(Of Button)(f, "cmdCBOpen").PerformClick()
                   Assert.True(ModulesTests.Ctrl(Of Button)(f, "cmdCBOpen").Enabled)
                   Assert.False(ModulesTests.Ctrl(Of Button)(f, "cmdCBClose").Enabled)
                   Onglets.SelectedTab = ModulesTests.Ctrl(Of TabPage)(f, "tabPageLectPortable")
                   ModulesTests.Ctrl(Of ComboBox)(f, "cboCOMLectPortable").Text = "COM9"
                   ModulesTests.Ctrl(Of Button)(f, "cmdZebexEnvoyer").PerformClick()
                   Application.DoEvents()
                   Assert.Contains("COM9", ModulesTests.Ctrl(Of TextBox)(f, "txtLogLectPortable").Text)
               End Sub)
    End Sub

End Class
