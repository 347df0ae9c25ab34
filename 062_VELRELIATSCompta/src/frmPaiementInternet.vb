Imports VELRELIA.Global

''' <summary>
''' Paiements faits sur l'espace numérique (Comptabilité > Paiement Internet de 072 TS) : les
''' lignes de TSC_Journal passées sur les comptes de synchronisation de l'espace (INT_CompteSynchro),
''' les plus récentes d'abord. frmEspaceNum ferme cette fenêtre quand la configuration change.
''' </summary>
Public Class frmPaiementInternet
    Inherits VELRELIA.Forms.FormTS

    Private WithEvents grdPaiement As Infragistics.Win.UltraWinGrid.UltraGrid

    Public Sub New()
        MyBase.New()
        grdPaiement = New Infragistics.Win.UltraWinGrid.UltraGrid
        grdPaiement.Name = "grdPaiement"
        grdPaiement.Dock = DockStyle.Fill
        Me.Controls.Add(grdPaiement)
        Me.Name = "frmPaiementInternet"
        Me.Text = "Paiements Internet"
    End Sub

    Public Overrides Sub ChargeFeuille()
        Actualiser()
        MyBase.ChargeFeuille()
    End Sub

    Public Overrides Sub Actualiser()
        Dim ds As New DataSet
        Dim sql As String = "SELECT J.Journal_Date_Heure_Action, J.Journal_Piece, H.Hote_EleNom, H.Hote_ElePre, S.CompteSynchro_Lib, " & _
                            " J.Journal_Mnt_Debit, J.Journal_Mnt_Credit, J.Journal_Detail " & _
                            " FROM TSC_Journal AS J INNER JOIN INT_CompteSynchro AS S ON J.Compte_Id = S.Compte_Id " & _
                            " LEFT JOIN TSF_Hote AS H ON J.Hote_Id = H.Hote_Id " & _
                            " ORDER BY J.Journal_Date_Heure_Action DESC, J.Journal_Piece"
        If Not Variables.BDD.ExecuteSelectParam(sql, "Paiement", ds) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        grdPaiement.DataSource = ds.Tables("Paiement")
    End Sub

End Class
