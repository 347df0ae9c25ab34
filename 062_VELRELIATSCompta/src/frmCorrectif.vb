Imports VELRELIA.Global

''' <summary>
''' Écritures correctives du journal (Comptabilité > Correctif de 072 TS) : les lignes de
''' TSC_Journal d'acte Correctif, les plus récentes d'abord, avec l'hôte et le compte.
''' </summary>
Public Class frmCorrectif
    Inherits VELRELIA.Forms.FormTS

    Private WithEvents grdCorrectif As Infragistics.Win.UltraWinGrid.UltraGrid

    Public Sub New()
        MyBase.New()
        grdCorrectif = New Infragistics.Win.UltraWinGrid.UltraGrid
        grdCorrectif.Name = "grdCorrectif"
        grdCorrectif.Dock = DockStyle.Fill
        Me.Controls.Add(grdCorrectif)
        Me.Name = "frmCorrectif"
        Me.Text = "Correctifs comptables"
    End Sub

    Public Overrides Sub ChargeFeuille()
        Actualiser()
        MyBase.ChargeFeuille()
    End Sub

    Public Overrides Sub Actualiser()
        Dim ds As New DataSet
        Dim sql As String = "SELECT J.Journal_Date_Heure_Action, J.Journal_Piece, H.Hote_EleNom, H.Hote_ElePre, C.Compte_Lib, " & _
                            " J.Journal_Mnt_Debit, J.Journal_Mnt_Credit, J.Journal_Detail, J.Journal_User " & _
                            " FROM TSC_Journal AS J LEFT JOIN TSF_Hote AS H ON J.Hote_Id = H.Hote_Id " & _
                            " LEFT JOIN TSC_Compte AS C ON J.Compte_Id = C.Compte_Id " & _
                            " WHERE J.Journal_Acte = @p0 ORDER BY J.Journal_Date_Heure_Action DESC, J.Journal_Piece"
        If Not Variables.BDD.ExecuteSelectParam(sql, "Correctif", ds, CInt(Acte.Correctif)) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        grdCorrectif.DataSource = ds.Tables("Correctif")
    End Sub

End Class
