''' <summary>
''' Fenêtre du module Photocopies (menus Module, Edition et Configuration de TS) : l'historique des
''' photocopies (TSC_Journal et TSC_JournalPhotocopie) sur une période, leur édition par hôte, et
''' la configuration des hôtes admis aux photocopieurs (bit 1 de TSF_HoteProfil.HoteProfil_Photocopie).
''' </summary>
Public Class frmPhotocop

    Public Overrides Sub ChargeFeuille()
        tsPeriodeHisto.InitPeriode(TS_Periode.InitDate.Mois)
        tsPeriodeEdition.InitPeriode(TS_Periode.InitDate.Mois)
        SelectHisto()
        MyBase.ChargeFeuille()
    End Sub

    Public Overrides Sub Actualiser()
        Select Case tabPhotocop.SelectedTab.Key
            Case "Historique" : SelectHisto()
            Case "Edition" : SelectEdition()
            Case "Configuration" : SelectConfig()
        End Select
    End Sub

    ''' <summary>Menu Edition > Photocopies : l'onglet des éditions.</summary>
    Public Sub AfficheEdit()
        tabPhotocop.Tabs("Edition").Selected = True
        SelectEdition()
    End Sub

    ''' <summary>Menu Configuration > Photocopies : l'onglet des hôtes admis.</summary>
    Public Sub AfficheConfig()
        tabPhotocop.Tabs("Configuration").Selected = True
        SelectConfig()
    End Sub

    Private Sub tsPeriodeHisto_ValueChanged() Handles tsPeriodeHisto.ValueChanged
        SelectHisto()
    End Sub

    Private Sub tsPeriodeEdition_ValueChanged() Handles tsPeriodeEdition.ValueChanged
        SelectEdition()
    End Sub

    Private Sub cmdAutoriser_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAutoriser.Click
        UpdateSelection(True)
    End Sub

    Private Sub cmdInterdire_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdInterdire.Click
        UpdateSelection(False)
    End Sub

    Private Const FROM_PASSAGES As String = " FROM TSC_Journal INNER JOIN TSC_JournalPhotocopie ON TSC_Journal.Journal_Id = TSC_JournalPhotocopie.Journal_Id " & _
        " LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id " & _
        " WHERE TSC_Journal.Journal_Date_Heure_Action >= @p0 AND TSC_Journal.Journal_Date_Heure_Action < @p1 "

    Private Sub SelectHisto()
        Dim ds As New DataSet
        Dim SQL As String = "SELECT TSC_Journal.Journal_Date_Heure_Action AS ""Date"", Hote_EleNom AS ""Nom"", Hote_ElePre AS ""Prénom"", JournalPhotocopie_Qte AS ""Copies"", JournalPhotocopie_Borne AS ""Borne"", Journal_Mnt_Debit / 100.0 AS ""Montant""" & _
            FROM_PASSAGES & " ORDER BY TSC_Journal.Journal_Date_Heure_Action DESC"
        If Not BDD.ExecuteSelectParam(SQL, "Histo", ds, tsPeriodeHisto.DateDebut.Date, tsPeriodeHisto.DateFin.Date.AddDays(1)) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If
        grdHisto.DataSource = ds.Tables("Histo")
    End Sub

    Private Sub SelectEdition()
        Dim ds As New DataSet
        Dim SQL As String = "SELECT Hote_EleNom AS ""Nom"", Hote_ElePre AS ""Prénom"", SUM(JournalPhotocopie_Qte) AS ""Copies"", SUM(Journal_Mnt_Debit) / 100.0 AS ""Montant""" & _
            FROM_PASSAGES & " GROUP BY Hote_EleNom, Hote_ElePre ORDER BY Hote_EleNom, Hote_ElePre"
        If Not BDD.ExecuteSelectParam(SQL, "Edition", ds, tsPeriodeEdition.DateDebut.Date, tsPeriodeEdition.DateFin.Date.AddDays(1)) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If
        grdEdition.DataSource = ds.Tables("Edition")
    End Sub

    Private Sub SelectConfig()
        Dim ds As New DataSet
        Dim SQL As String = "SELECT TSF_Hote.Hote_Id, Hote_EleNom AS ""Nom"", Hote_ElePre AS ""Prénom"", (COALESCE(HoteProfil_Photocopie, 0) & 1) = 1 AS ""Admis"", " & _
            " HoteProfil_Photocopie_MntNegatif / 100.0 AS ""Découvert"", HoteProfil_Photocopie_Debut AS ""Début"", HoteProfil_Photocopie_Fin AS ""Fin"" " & _
            " FROM TSF_Hote INNER JOIN TSF_HoteProfil ON TSF_Hote.Hote_Id = TSF_HoteProfil.Hote_Id " & _
            " WHERE NOT COALESCE(Hote_Cache, False) AND NOT COALESCE(Hote_Supprime, False) ORDER BY Hote_EleNom, Hote_ElePre"
        If Not BDD.ExecuteSelectParam(SQL, "Config", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If
        grdConfig.DataSource = ds.Tables("Config")
    End Sub

    ''' <summary>Admet ou refuse aux photocopieurs les hôtes choisis dans la grille (bit 1 du profil).</summary>
    Private Sub UpdateSelection(ByVal Admis As Boolean)
        Dim SQL As String
        If Admis Then
            SQL = "UPDATE TSF_HoteProfil SET HoteProfil_Photocopie = COALESCE(HoteProfil_Photocopie, 0) | 1 WHERE Hote_Id = @p0"
        Else
            SQL = "UPDATE TSF_HoteProfil SET HoteProfil_Photocopie = COALESCE(HoteProfil_Photocopie, 0) & ~1 WHERE Hote_Id = @p0"
        End If
        For Each Ligne As Infragistics.Win.UltraWinGrid.UltraGridRow In grdConfig.Selected.Rows
            If Not BDD.ExecuteCommandParam(SQL, CInt(Ligne.Cells("Hote_Id").Value)) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit For
            End If
        Next
        SelectConfig()
    End Sub

End Class
