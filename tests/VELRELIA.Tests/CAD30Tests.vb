Imports System.IO
Imports Xunit
Imports VELRELIA.Global

' 014 SimulateurCAD30 : le banc d'essai du module CB (CAD30) de la borne, démarré comme
' My.Application le démarre, sur un port COM sans appareil ; 040 ConfigurerTeamBox : son accès.
Public Class CAD30Tests

    Private Const PORT_CB As Integer = 91

    ' La configuration EVROTEC de la borne : le module CB sur COM91, où rien n'est branché.
    Private Shared Function Demarrer() As VELRELIA.CAD30.frmSimulateur
        Dim Dossier As String = Path.Combine(Path.GetTempPath(), "VELRELIACAD30Tests")
        Directory.CreateDirectory(Dossier)
        Dim Cfg As New VELRELIA.Config.XMLConfig(Path.Combine(Dossier, "EVROTEC.CFG"))
        Cfg.SetValue("sCheminLocal", Dossier)
        Cfg.SetValue("iKSKPortComCAD30", PORT_CB.ToString)
        Cfg.SetValue("sKSKCBModel", "CAD30")
        Variables._ConfigDir = Dossier
        Dim frm As New VELRELIA.CAD30.frmSimulateur
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    Private Shared Function Erreurs(ByVal frm As Form, ByVal Texte As String) As Integer
        Return ModulesTests.Ctrl(Of RichTextBox)(frm, "txtDebug").Lines.Count(Function(l) l = Texte)
    End Function

    ' Au démarrage le simulateur ouvre le module sur le port de la configuration ; sans appareil,
    ' l'échec est dit dans le journal de dialogue. La transaction simulée (carte CB) passe par la
    ' console de la borne (frmKiosk, CAD30UI), qui essaie le module, finit la transaction sur
    ' l'erreur et se ferme d'elle-même ; le simulateur reprend le port.
    <Fact>
    Public Sub TransactionSimuleeSansModuleSeTermine()
        Dim ConfigDir As String = Variables._ConfigDir
        Dim Messages As New List(Of String)
        Dim Vues As New List(Of String)
        Dim frm As VELRELIA.CAD30.frmSimulateur = Demarrer()
        Try
            Assert.Equal("COM" & PORT_CB, ModulesTests.Ctrl(Of Label)(frm, "lblCOMCB").Text)
            Dim Journal As RichTextBox = ModulesTests.Ctrl(Of RichTextBox)(frm, "txtDebug")
            Assert.Contains("Erreur de connection au port COM" & PORT_CB, Journal.Lines)
            Dim ErreurPort As String = Journal.Lines(0)
            Assert.Equal(1, Erreurs(frm, ErreurPort))

            Using t As Timer = ModulesTests.FermerBoites(Messages, Sub(f As Form)
                                                                        Vues.Add(f.Name)
                                                                        If TypeOf f Is VELRELIA.CAD30.frmSelectCB Then ModulesTests.Ctrl(Of Button)(f, "cmdCBVisa").PerformClick()
                                                                    End Sub)
                ModulesTests.Ctrl(Of Button)(frm, "cmdSimuleTransaction").PerformClick()
                Application.DoEvents()
            End Using
            Assert.Equal({"frmSelectCB"}, Vues.Distinct.ToArray)
            Assert.Empty(Messages)
            ' Une fois par la console de la borne, une fois à la reprise du port par le simulateur.
            Assert.Equal(3, Erreurs(frm, ErreurPort))
        Finally
            frm.Close()
            frm.Dispose()
            Variables._ConfigDir = ConfigDir
        End Try
    End Sub

    ' 040 : au démarrage, l'outil demande le mot de passe de maintenance (frmHyper) ; sans clé de
    ' support, une saisie est refusée, et Annuler ferme l'outil.
    <Fact>
    Public Sub ConfigurerTeamBoxResteFermeSansMotDePasseSupport()
        Dim Messages As New List(Of String)
        Dim Vues As New List(Of String)
        Dim frm As New VELRELIA.ConfigurerTeamBox.frmMain
        Try
            Using t As Timer = ModulesTests.FermerBoites(Messages, Sub(f As Form)
                                                                        If Not TypeOf f Is VELRELIA.ConfigurerTeamBox.frmHyper Then Exit Sub
                                                                        If Vues.Count = 0 Then
                                                                            Vues.Add("Ok")
                                                                            ModulesTests.Ctrl(Of TextBox)(f, "txtPasse").Text = "ABCDE"
                                                                            ' Cliqué après le relevé, car la boîte de refus s'ouvre dans le clic.
                                                                            f.BeginInvoke(New Action(AddressOf ModulesTests.Ctrl(Of Button)(f, "cmdOk").PerformClick))
                                                                        ElseIf Vues.Count = 1 AndAlso Messages.Count > 0 Then
                                                                            Vues.Add("Annuler")
                                                                            ModulesTests.Ctrl(Of Button)(f, "cmdAnnuler").PerformClick()
                                                                        End If
                                                                    End Sub)
                frm.Show()
                Application.DoEvents()
            End Using
            Assert.Equal({"Ok", "Annuler"}, Vues.ToArray)
            Assert.Single(Messages)
            Assert.True(frm.IsDisposed OrElse Not frm.Visible)
        Finally
            frm.Dispose()
        End Try
    End Sub

End Class
