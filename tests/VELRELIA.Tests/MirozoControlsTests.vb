Imports System.IO
Imports Xunit

' 048, 053, 038 : les panneaux de configuration des lecteurs Mirozo (048), l'outil du lecteur
' Lordalin sur port série (053) et les boîtes de ConfigMirozo (038), menés comme une personne le
' ferait ; sans lecteur branché.
Public Class MirozoControlsTests

    Private Shared ReadOnly Dossier As String = Path.Combine(Path.GetTempPath(), "VELRELIAMirozo904801")

    ''' <summary>
    ''' Dans un choix de fichier, la personne tape le chemin et valide (Ouvrir, Enregistrer) ; les
    ''' autres boîtes sont relevées (leurs textes) et fermées.
    ''' </summary>
    Private Shared Function Boites(ByVal Messages As List(Of String), ByVal Fichier As String) As Timer
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each dlg As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If Not dlg.Visible OrElse Not dlg.Modal Then Continue For
                                   Dim Nom As ComboBox = Tous(dlg).OfType(Of ComboBox).FirstOrDefault(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
                                   Dim Valider As Button = TSGlobalTests.AllButtons(dlg).FirstOrDefault(Function(b) {"Ouvrir", "Open", "Enregistrer", "Save"}.Contains(b.Text.Replace("&", "")))
                                   If Nom IsNot Nothing AndAlso Valider IsNot Nothing Then
                                       Nom.Text = Fichier
                                       Valider.PerformClick()
                                   Else
                                       ' La boîte de message de Mono dessine son texte : il est relevé dans ses champs.
                                       Messages.Add(String.Join(" ", TSGlobalTests.Textes(dlg).Concat(dlg.GetType.GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Where(Function(c) c.FieldType Is GetType(String)).Select(Function(c) CStr(c.GetValue(dlg))))))
                                       dlg.Close()
                                   End If
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    ''' <summary>
    ''' Les fichiers des tests sont effacés, le dossier reste : la boîte de fichier de Mono rouvre
    ''' le dernier dossier choisi, et sans lui se plaint d'un bureau (Desktop) absent.
    ''' </summary>
    Private Shared Sub Nettoyer()
        For Each Fichier As String In Directory.GetFiles(Dossier)
            File.Delete(Fichier)
        Next
    End Sub

    Private Shared Function Tous(ByVal c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(Tous(x)))
    End Function

    ' 053 (et le panneau du lecteur de 048) : Ouvrir un fichier de paramètres du lecteur, puis
    ' Enregistrer : le panneau montre le protocole, le bip et les types de badges, et les écrit dans
    ' l'ordre où le lecteur les essaie (l'autre CSN en dernier).
    <Fact>
    Public Sub ParametresDuLecteurOuvertsPuisEnregistres()
        Directory.CreateDirectory(Dossier)
        Dim Lu As String = Path.Combine(Dossier, "lecteur.ini")
        Dim Ecrit As String = Path.Combine(Dossier, "copie.ini")
        File.Delete(Ecrit)
        File.WriteAllLines(Lu, {"PROTOCOLE=Rs232", "BUZZER=BuzzerLong", "TYPE_BADGE0=AUTRE_CSN", "TYPE_BADGE1=VELRELIA"})
        Dim Messages As New List(Of String)
        Dim f As New LectLordalinRs232.frmMain
        Try
            f.Show()
            Application.DoEvents()
            Dim Outils As ToolStrip = ModulesTests.Ctrl(Of ToolStrip)(f, "toolStrip")
            Using t As Timer = Boites(Messages, Lu)
                Outils.Items("toolOpenFile").PerformClick()
                Application.DoEvents()
            End Using
            Assert.True(Messages.Count = 0, String.Join(" | ", Messages))
            Assert.Equal("RS232", ModulesTests.Ctrl(Of ComboBox)(f, "cboProtocole").Text.ToUpper())
            Dim Badges As ComboBox() = {ModulesTests.Ctrl(Of ComboBox)(f, "cboBadge0"), ModulesTests.Ctrl(Of ComboBox)(f, "cboBadge1")}
            Assert.Equal({"Autre CSN", "VELRELIA"}, Badges.Select(Function(c) c.Text).ToArray())

            Using t As Timer = Boites(Messages, Ecrit)
                Outils.Items("toolSaveFile").PerformClick()
                Application.DoEvents()
            End Using
            Assert.True(Messages.Count = 0, String.Join(" | ", Messages))
            Assert.Equal({"PROTOCOLE=Rs232", "BUZZER=BuzzerLong", "TYPE_BADGE0=VELRELIA", "TYPE_BADGE1=AUTRE_CSN"}, File.ReadAllLines(Ecrit))
        Finally
            f.Dispose()
            Nettoyer()
        End Try
    End Sub

    ' 053 : Lire sur un port où aucun lecteur ne répond (le port que Windows listerait : Mono nomme
    ' les siens /dev/tty*) ; l'outil le dit et le journal montre l'erreur du port.
    <Fact>
    Public Sub LireSansLecteurBranche()
        Dim Messages As New List(Of String)
        Dim f As New LectLordalinRs232.frmMain
        Try
            f.Show()
            Application.DoEvents()
            Dim Ports As ComboBox = ModulesTests.Ctrl(Of ComboBox)(f, "cboPortCom")
            Ports.Items.Add(New KeyValuePair(Of Integer, String)(72, "COM72"))
            Ports.SelectedIndex = 0
            Using t As Timer = Boites(Messages, "")
                ModulesTests.Ctrl(Of Button)(f, "cmdLire").PerformClick()
                Application.DoEvents()
            End Using
            Assert.Equal(1, Messages.Count)
            Assert.Contains("Aucun lecteur détecté sur le port COM72.", Messages(0))
            Assert.Contains("ERREUR", ModulesTests.Ctrl(Of TextBox)(f, "txtDebug").Text)
        Finally
            f.Dispose()
        End Try
    End Sub

    ' 048 : le param.ini d'une version antérieure (son mode de FONCTIONNEMENT seul) chargé dans le
    ' panneau des paramètres : un DAP y est l'application Self avec un DAPX, un accès l'application
    ' Accès, des codes que la liste des applications propose.
    <Fact>
    Public Sub AncienParamIniChargeDansLePanneau()
        Directory.CreateDirectory(Dossier)
        Dim f As New Form
        Dim Panneau As New Mirozo.UserControls.ControlConfigParam
        Try
            f.Controls.Add(Panneau)
            f.Show()
            Application.DoEvents()
            For Each Cas As String() In {({"DAP", "Self", "DAPX"}), ({"ACCES", "Accès", "Aucun"})}
                File.WriteAllLines(Path.Combine(Dossier, "param.ini"), {"FONCTIONNEMENT=" & Cas(0), "BUZZER=1"})
                Dim Param As New Mirozo.UserControls.FileConfigParam("")
                Assert.True(Param.ReadConfig(Dossier))
                Assert.True(Panneau.ChargeConfig(Param))
                Application.DoEvents()
                Assert.Equal({Cas(1), Cas(2)}, {ModulesTests.Ctrl(Of ComboBox)(Panneau, "cboAppli").Text, ModulesTests.Ctrl(Of ComboBox)(Panneau, "cboMateriel").Text})
            Next
        Finally
            f.Dispose()
            Nettoyer()
        End Try
    End Sub

    ' 038 frmLedWs (et la matrice de LED de 048) : un fichier d'animation de la matrice du DAP
    ' ouvert montre l'animation, la durée, les répétitions et les couleurs ; Exporter le réécrit tel
    ' quel.
    <Fact>
    Public Sub AnimationDeLaMatriceOuvertePuisExportee()
        Directory.CreateDirectory(Dossier)
        Dim Lu As String = Path.Combine(Dossier, "croix.led")
        Dim Ecrit As String = Path.Combine(Dossier, "copie.led")
        Dim Octets As New List(Of Byte)(Text.Encoding.ASCII.GetBytes("05012000031"))
        For i As Integer = 0 To 48
            Octets.AddRange({CByte(i), CByte(200 - i), CByte(i * 5)})
        Next
        File.WriteAllBytes(Lu, Octets.ToArray())
        Dim Messages As New List(Of String)
        Dim f As New VELRELIA.frmLedWs With {.FileName = Lu}
        Try
            f.Show()
            Application.DoEvents()
            Assert.True(ModulesTests.Ctrl(Of CheckBox)(f, "chkMatriceDAP").Checked)
            Assert.True(ModulesTests.Ctrl(Of RadioButton)(f, "optAnimDapCroix").Checked)
            Assert.Equal(120D, ModulesTests.Ctrl(Of NumericUpDown)(f, "numTempo").Value)
            Assert.Equal(3D, ModulesTests.Ctrl(Of NumericUpDown)(f, "numRepetition").Value)

            Using t As Timer = Boites(Messages, Ecrit)
                ModulesTests.Ctrl(Of Button)(f, "cmdExporter").PerformClick()
                Application.DoEvents()
            End Using
            Assert.True(Messages.Count = 0, String.Join(" | ", Messages))
            Assert.Equal(Octets.ToArray(), File.ReadAllBytes(Ecrit))
        Finally
            f.Dispose()
            Nettoyer()
        End Try
    End Sub

End Class
