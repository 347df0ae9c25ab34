Imports VELRELIA.Global

''' <summary>
''' Choix des qualités (régimes) : la boîte s'ouvre avec les qualités dont les identifiants sont
''' donnés (« 1,4 ») ; OK rend les identifiants cochés dans Regime_Ids et leurs libellés dans
''' Regime_Libs, séparés par des virgules (« Toutes » quand aucune n'est cochée).
''' </summary>
Public Class frmRegimeSelect
    Inherits PopupTS

    Private _Selection As String()

    Friend WithEvents lstRegime As CheckedListBox
    Friend WithEvents cmdOk As Button
    Friend WithEvents cmdAnnuler As Button

    Public Sub New(ByVal Regime_Ids As String)
        MyBase.New()
        _Selection = IIf(Regime_Ids Is Nothing, "", Regime_Ids).Split(","c).Select(Function(s) s.Trim).Where(Function(s) s <> "").ToArray
        lstRegime = New CheckedListBox
        cmdOk = New Button
        cmdAnnuler = New Button
        Me.SuspendLayout()
        lstRegime.CheckOnClick = True
        lstRegime.IntegralHeight = False
        lstRegime.Location = New Point(12, 12)
        lstRegime.Size = New Size(316, 206)
        cmdOk.Location = New Point(156, 226)
        cmdOk.Size = New Size(80, 26)
        cmdOk.Text = "OK"
        cmdAnnuler.DialogResult = DialogResult.Cancel
        cmdAnnuler.Location = New Point(248, 226)
        cmdAnnuler.Size = New Size(80, 26)
        cmdAnnuler.Text = "Annuler"
        Me.ClientSize = New Size(340, 262)
        Me.Controls.AddRange(New Control() {lstRegime, cmdOk, cmdAnnuler})
        Me.AcceptButton = cmdOk
        Me.CancelButton = cmdAnnuler
        Me.Text = "Qualités"
        Me.Titre = "Sélection des qualités"
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>Identifiants des qualités cochées, séparés par des virgules.</summary>
    Public ReadOnly Property Regime_Ids() As String
        Get
            Return String.Join(",", lstRegime.CheckedItems.Cast(Of DataRowView).Select(Function(r) CInt(r("Regime_Id")).ToString))
        End Get
    End Property

    ''' <summary>Libellés des qualités cochées, séparés par des virgules (« Toutes » sans coche).</summary>
    Public ReadOnly Property Regime_Libs() As String
        Get
            If lstRegime.CheckedItems.Count = 0 Then Return "Toutes"
            Return String.Join(",", lstRegime.CheckedItems.Cast(Of DataRowView).Select(Function(r) CStr(r("Regime_Lib"))))
        End Get
    End Property

    Private Sub frmRegimeSelect_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim ds As New DataSet
        If Not Variables.BDD.ExecuteSelect("SELECT Regime_Id, Regime_Lib FROM TSF_Regime ORDER BY Regime_Lib", "Regime", ds) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        ' PostgreSQL rend les noms en minuscules.
        ds.Tables("Regime").Columns(0).ColumnName = "Regime_Id"
        ds.Tables("Regime").Columns(1).ColumnName = "Regime_Lib"
        lstRegime.DisplayMember = "Regime_Lib"
        lstRegime.DataSource = ds.Tables("Regime")
        For i As Integer = 0 To lstRegime.Items.Count - 1
            Dim Id As String = CInt(CType(lstRegime.Items(i), DataRowView)("Regime_Id")).ToString
            lstRegime.SetItemChecked(i, _Selection.Contains(Id))
        Next
    End Sub

    Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOk.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

End Class
