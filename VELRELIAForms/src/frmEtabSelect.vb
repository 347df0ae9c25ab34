Imports VELRELIA.Global

''' <summary>
''' Choix d'un établissement parmi ceux que l'utilisateur peut voir ; OK rend Etab_Id.
''' </summary>
Public Class frmEtabSelect
    Inherits PopupTS

    Friend WithEvents lstEtab As ListBox
    Friend WithEvents cmdOk As Button
    Friend WithEvents cmdAnnuler As Button

    Public Sub New()
        MyBase.New()
        lstEtab = New ListBox
        cmdOk = New Button
        cmdAnnuler = New Button
        Me.SuspendLayout()
        lstEtab.Location = New Point(12, 12)
        lstEtab.Size = New Size(316, 186)
        lstEtab.IntegralHeight = False
        cmdOk.Enabled = False
        cmdOk.Location = New Point(156, 206)
        cmdOk.Size = New Size(80, 26)
        cmdOk.Text = "OK"
        cmdAnnuler.DialogResult = DialogResult.Cancel
        cmdAnnuler.Location = New Point(248, 206)
        cmdAnnuler.Size = New Size(80, 26)
        cmdAnnuler.Text = "Annuler"
        Me.ClientSize = New Size(340, 242)
        Me.Controls.AddRange(New Control() {lstEtab, cmdOk, cmdAnnuler})
        Me.AcceptButton = cmdOk
        Me.CancelButton = cmdAnnuler
        Me.Text = "Etablissement"
        Me.Titre = "Sélection de l'établissement"
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>L'établissement choisi (0 sans choix).</summary>
    Public ReadOnly Property Etab_Id() As Integer
        Get
            If lstEtab.SelectedItem Is Nothing Then Return 0
            Return CInt(CType(lstEtab.SelectedItem, DataRowView)("Etab_Id"))
        End Get
    End Property

    ' Les établissements de la base, restreints à ceux que l'utilisateur peut voir.
    Private Sub frmEtabSelect_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim ds As New DataSet
        If Not Variables.BDD.ExecuteSelect("SELECT Etab_Id, Etab_Nom FROM TSF_Etab ORDER BY Etab_Nom", "Etab", ds) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        ' PostgreSQL rend les noms en minuscules.
        ds.Tables("Etab").Columns(0).ColumnName = "Etab_Id"
        ds.Tables("Etab").Columns(1).ColumnName = "Etab_Nom"
        Dim Autorises As String() = Autorisation.GetListEtab().Split(","c).Select(Function(s) s.Trim).ToArray
        For Each r As DataRow In ds.Tables("Etab").Select()
            If Not Autorises.Contains(CInt(r("Etab_Id")).ToString) Then r.Delete()
        Next
        ds.Tables("Etab").AcceptChanges()
        lstEtab.DisplayMember = "Etab_Nom"
        lstEtab.DataSource = ds.Tables("Etab")
        lstEtab.SelectedIndex = -1
    End Sub

    Private Sub lstEtab_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lstEtab.SelectedIndexChanged
        cmdOk.Enabled = lstEtab.SelectedIndex >= 0
    End Sub

    Private Sub lstEtab_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lstEtab.DoubleClick
        If lstEtab.SelectedIndex >= 0 Then cmdOk.PerformClick()
    End Sub

    Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOk.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

End Class
