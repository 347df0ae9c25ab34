Imports VELRELIA.Global

''' <summary>
''' Assistant de configuration de TS, ouvert au premier lancement (ZZZ_Parametre
''' PremierLancementTS) et par Aide > Assistant : le nom et le code de l'établissement (celui que
''' VerifConfig.VerifCodeEtab exige, des chiffres non nuls), puis le récapitulatif ; Terminer les
''' enregistre dans TSF_Etab et TSF_EtabInfos.
''' </summary>
Public Class frmConfig
    Inherits VELRELIA.Forms.frmWizard

    Private Const ETAPE_FIN As Integer = NB_ETAPES - 1

    Private WithEvents txtNom As New TextBox With {.Location = New Point(200, 90), .Size = New Size(260, 20), .MaxLength = 40, .Name = "txtNom"}
    Private WithEvents txtCode As New TextBox With {.Location = New Point(200, 120), .Size = New Size(80, 20), .MaxLength = 4, .Name = "txtCode"}
    Private lblRecap As New Label With {.Location = New Point(24, 90), .Size = New Size(480, 80), .Name = "lblRecap"}

    Private _Etab_Id As Integer = -1
    Private _EtabInfos_Id As Integer = -1

    Public Sub New()
        MyBase.New()
        Me.Name = "frmConfig"
        Me.Text = "Assistant de configuration"
        lblTitre0.Text = "Établissement"
        lblDescription0.Text = "Le nom de l'établissement et son code (chiffres), repris sur les éditions et les échanges."
        tabPageControl0.Controls.Add(New Label With {.Text = "Nom :", .Location = New Point(24, 93), .AutoSize = True})
        tabPageControl0.Controls.Add(New Label With {.Text = "Code établissement :", .Location = New Point(24, 123), .AutoSize = True})
        tabPageControl0.Controls.Add(txtNom)
        tabPageControl0.Controls.Add(txtCode)
        lblTitre12.Text = "Fin de la configuration"
        lblDescription12.Text = "Terminer enregistre la configuration."
        tabPageControl12.Controls.Add(lblRecap)
    End Sub

    Private Sub frmConfig_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ds As New DataSet
        If Variables.BDD.ExecuteSelectParam("SELECT TSF_Etab.Etab_Id, TSF_Etab.EtabInfos_Id, Etab_Nom, EtabInfos_Code_2p5 FROM TSF_Etab " & _
                                            " LEFT JOIN TSF_EtabInfos ON TSF_Etab.EtabInfos_Id = TSF_EtabInfos.EtabInfos_Id ORDER BY TSF_Etab.Etab_Id LIMIT 1", _
                                            "Etab", ds) AndAlso ds.Tables("Etab").Rows.Count > 0 Then
            Dim row As DataRow = ds.Tables("Etab").Rows(0)
            _Etab_Id = CInt(row("Etab_Id"))
            If Not IsDBNull(row("EtabInfos_Id")) Then _EtabInfos_Id = CInt(row("EtabInfos_Id"))
            txtNom.Text = If(IsDBNull(row("Etab_Nom")), "", CStr(row("Etab_Nom")).Trim)
            txtCode.Text = If(IsDBNull(row("EtabInfos_Code_2p5")), "", CStr(row("EtabInfos_Code_2p5")).Trim)
        End If
        InitStep()
    End Sub

    Private Sub frmConfig_ValideEtape(ByVal sender As Object, ByVal e As VELRELIA.Forms.NextEventArgs) Handles Me.ValideEtape
        If e.CurrentStep = 0 Then
            ErrorProvider.Clear()
            If txtNom.Text.Trim = "" Then
                ErrorProvider.SetError(txtNom, "Nom obligatoire")
                e.Cancel = True
            ElseIf Not System.Text.RegularExpressions.Regex.IsMatch(txtCode.Text.Trim, "^[0-9]+$") OrElse CInt(txtCode.Text.Trim) = 0 Then
                ErrorProvider.SetError(txtCode, "Code non valide : des chiffres, différent de zéro")
                e.Cancel = True
            Else
                e.NextStep = ETAPE_FIN
            End If
        End If
    End Sub

    Public Overrides Sub Etape12()
        lblRecap.Text = "Établissement : " & txtNom.Text.Trim & vbCrLf & "Code : " & txtCode.Text.Trim
    End Sub

    Private Sub cmdTermine_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdTermine.Click
        If _Etab_Id = -1 Then
            MessageBox.Show("Aucun établissement dans la base.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        If Not Variables.BDD.ExecuteCommandParam("UPDATE TSF_Etab SET Etab_Nom = @p0 WHERE Etab_Id = @p1", txtNom.Text.Trim, _Etab_Id) _
           OrElse (_EtabInfos_Id <> -1 AndAlso Not Variables.BDD.ExecuteCommandParam("UPDATE TSF_EtabInfos SET EtabInfos_Code_2p5 = @p0 WHERE EtabInfos_Id = @p1", txtCode.Text.Trim, _EtabInfos_Id)) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

End Class
