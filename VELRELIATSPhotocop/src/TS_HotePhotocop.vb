''' <summary>
''' Onglet Photocopies de la fiche hôte : le profil photocopie de l'hôte (TSF_HoteProfil : admis,
''' aussi pendant les vacances, découvert autorisé, période), son tarif de l'application
''' Photocopie (TSC_HoteTarif, par TSCompta.HoteTarif) et ses photocopies de l'année
''' (TSC_JournalPhotocopie).
''' </summary>
Public Class TS_HotePhotocop

#Region "Déclaration des variables"
    Public Event ModeSaisieChanged(ByVal Saisie As Boolean)

    Private clsTarif As New VELRELIA.TSCompta.HoteTarif
    Private rmLibelle As New System.Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSCompta", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private HoteProfil_Id As Integer = -1
    ''' <summary>Les bits du profil que l'onglet ne montre pas restent tels quels.</summary>
    Private HoteProfil_Photocopie As Integer

    Public Property Hote_Id As Integer = -1
    Public Property Etab_Id As Integer
    Public Property Hote_EleCom As TypeHote
    Public Property Hote_Mode As Integer
    Public Property Hote_Regime As Integer
    Public Property Hote_Fiche_Bloque As Boolean
    Public Property Carte_Pass As Boolean
#End Region

#Region "Méthodes publiques"
    ''' <summary>Charge le profil, le tarif et l'historique de l'hôte en cours.</summary>
    Public Sub ChargePhotocopie()
        clsTarif.Hote_Id = Hote_Id
        clsTarif.rmLibelle = rmLibelle
        clsTarif.ctrlName = "TS_HotePhotocop"
        clsTarif.Appli_Id = Appli.Photocopie
        SelectProfil()
        clsTarif.SelectComboTarif(cboPhotocopTarif)
        clsTarif.SelectListeHoteTarif(cboPhotocopTarif, grdPhotocopTarif)
        If cboPhotocopTarif.Value IsNot Nothing AndAlso Not IsDBNull(cboPhotocopTarif.Value) Then
            clsTarif.SelectGridTarif(grdPhotocopTarif, CInt(cboPhotocopTarif.Value))
        End If
        SelectHisto()
        BoutonsPhotocop.Enabled = Not Hote_Fiche_Bloque
    End Sub

    Public Sub AfficheProfil()
        AfficheProfil(False)
    End Sub

    ''' <summary>Comme la cafétéria : en modification, le tarif vide est signalé.</summary>
    Public Sub AfficheProfil(ByVal EnterModifMode As Boolean)
        If EnterModifMode Then
            ErrorProvider.SetError(cboPhotocopTarif, "Aucun tarif photocopie")
            BoutonsPhotocop.PerformModifierClick()
        End If
    End Sub

    ''' <summary>Vrai si l'hôte est admis aux photocopieurs sans avoir de tarif photocopie.</summary>
    Public Function IsTarifRequis(ByVal HoteId As Integer) As Boolean
        Dim ds As New DataSet
        Dim SQL As String = "SELECT HoteProfil_Photocopie, (SELECT COUNT(*) FROM TSC_HoteTarif INNER JOIN TSC_Tarif ON TSC_HoteTarif.Tarif_Id = TSC_Tarif.Tarif_Id WHERE TSC_HoteTarif.Hote_Id = @p0 AND Appli_Id = @p1) AS NbTarif FROM TSF_HoteProfil WHERE Hote_Id = @p0"
        If Not BDD.ExecuteSelectParam(SQL, "Profil", ds, HoteId, CInt(Appli.Photocopie)) OrElse ds.Tables("Profil").Rows.Count = 0 Then Return False
        With ds.Tables("Profil").Rows(0)
            Return IsBitTrue(CInt(SiDbNull(.Item("HoteProfil_Photocopie"), RetourDbNull.Zero)), 1) AndAlso CInt(.Item("NbTarif")) = 0
        End With
    End Function
#End Region

#Region "Boutons"
    Private Sub BoutonsPhotocop_ModifierClick() Handles BoutonsPhotocop.ModifierClick
        If Hote_Fiche_Bloque Then
            BoutonsPhotocop.Cancel = True
            Return
        End If
        ModeSaisiePhotocop(True)
    End Sub

    Private Sub BoutonsPhotocop_ValiderClick() Handles BoutonsPhotocop.ValiderClick
        UpdateProfil()
        If cboPhotocopTarif.Value IsNot Nothing AndAlso Not IsDBNull(cboPhotocopTarif.Value) Then
            clsTarif.UpdateTarif(CInt(cboPhotocopTarif.Value))
        End If
        ErrorProvider.SetError(cboPhotocopTarif, String.Empty)
        ModeSaisiePhotocop(False)
        ChargePhotocopie()
    End Sub

    Private Sub BoutonsPhotocop_AnnulerClick() Handles BoutonsPhotocop.AnnulerClick
        ErrorProvider.SetError(cboPhotocopTarif, String.Empty)
        ModeSaisiePhotocop(False)
        ChargePhotocopie()
    End Sub

    Private Sub cboPhotocopTarif_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboPhotocopTarif.RowSelected
        If grpTarif.Enabled AndAlso cboPhotocopTarif.Value IsNot Nothing AndAlso Not IsDBNull(cboPhotocopTarif.Value) Then
            clsTarif.SelectGridTarif(grdPhotocopTarif, CInt(cboPhotocopTarif.Value))
            grdPhotocopTarif.Visible = True
            ErrorProvider.SetError(cboPhotocopTarif, String.Empty)
        End If
    End Sub

    Private Sub ModeSaisiePhotocop(ByVal bValue As Boolean)
        grpProfil.Enabled = bValue
        grpTarif.Enabled = bValue
        RaiseEvent ModeSaisieChanged(bValue)
    End Sub

    ''' <summary>
    ''' Appelée par la fiche hôte à l'entrée et à la sortie de la saisie : l'historique se fige, et
    ''' une fiche bloquée ne se modifie pas.
    ''' </summary>
    Public Sub ValideControlPhotocopie(ByVal bValue As Boolean)
        grdHisto.Enabled = Not bValue
        BoutonsPhotocop.Enabled = Not Hote_Fiche_Bloque
    End Sub

    ''' <summary>Au changement d'hôte : l'onglet oublie l'hôte précédent jusqu'au prochain ChargePhotocopie.</summary>
    Public Sub ResetTab()
        HoteProfil_Id = -1
        grdHisto.DataSource = Nothing
    End Sub
#End Region

#Region "Base de données"
    Private Sub SelectProfil()
        Dim ds As New DataSet
        HoteProfil_Id = -1
        HoteProfil_Photocopie = 0
        chkPhotocop.Checked = False
        chkVacances.Checked = False
        numMntNegatif.Value = 0
        dtDebut.Checked = False
        dtFin.Checked = False
        If Not BDD.ExecuteSelectParam("SELECT HoteProfil_Id, HoteProfil_Photocopie, HoteProfil_Photocopie_MntNegatif, HoteProfil_Photocopie_Debut, HoteProfil_Photocopie_Fin FROM TSF_HoteProfil WHERE Hote_Id = @p0 ORDER BY HoteProfil_Id", "Profil", ds, Hote_Id) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If
        If ds.Tables("Profil").Rows.Count = 0 Then Return
        With ds.Tables("Profil").Rows(0)
            HoteProfil_Id = CInt(.Item("HoteProfil_Id"))
            HoteProfil_Photocopie = CInt(SiDbNull(.Item("HoteProfil_Photocopie"), RetourDbNull.Zero))
            chkPhotocop.Checked = IsBitTrue(HoteProfil_Photocopie, 1)
            chkVacances.Checked = IsBitTrue(HoteProfil_Photocopie, 2)
            numMntNegatif.Value = CDec(SiDbNull(.Item("HoteProfil_Photocopie_MntNegatif"), RetourDbNull.Zero)) / 100
            If Not IsDBNull(.Item("HoteProfil_Photocopie_Debut")) Then
                dtDebut.Value = CDate(.Item("HoteProfil_Photocopie_Debut"))
                dtDebut.Checked = True
            End If
            If Not IsDBNull(.Item("HoteProfil_Photocopie_Fin")) Then
                dtFin.Value = CDate(.Item("HoteProfil_Photocopie_Fin"))
                dtFin.Checked = True
            End If
        End With
    End Sub

    ''' <summary>Bit 1 : admis ; bit 2 : aussi pendant les vacances (Photocop.IsAccesPermisPhotocop).</summary>
    Private Sub UpdateProfil()
        Dim Valeur As Integer = HoteProfil_Photocopie And Not 3
        If chkPhotocop.Checked Then Valeur += 1
        If chkVacances.Checked Then Valeur += 2
        If HoteProfil_Id = -1 Then Return
        If Not BDD.ExecuteCommandParam("UPDATE TSF_HoteProfil SET HoteProfil_Photocopie = @p0, HoteProfil_Photocopie_MntNegatif = @p1, HoteProfil_Photocopie_Debut = @p2, HoteProfil_Photocopie_Fin = @p3 WHERE HoteProfil_Id = @p4", _
                                       CShort(Valeur), CInt(numMntNegatif.Value * 100), IIf(dtDebut.Checked, dtDebut.Value.Date, DBNull.Value), IIf(dtFin.Checked, dtFin.Value.Date, DBNull.Value), HoteProfil_Id) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    Private Sub SelectHisto()
        Dim ds As New DataSet
        Dim SQL As String = "SELECT TSC_Journal.Journal_Date_Heure_Action AS ""Date"", TSC_JournalPhotocopie.JournalPhotocopie_Qte AS ""Copies"", TSC_JournalPhotocopie.JournalPhotocopie_Borne AS ""Borne"", TSC_Journal.Journal_Mnt_Debit / 100.0 AS ""Montant"" " & _
            "FROM TSC_Journal INNER JOIN TSC_JournalPhotocopie ON TSC_Journal.Journal_Id = TSC_JournalPhotocopie.Journal_Id " & _
            "WHERE TSC_Journal.Hote_Id = @p0 AND TSC_Journal.Journal_Date_Heure_Action >= @p1 ORDER BY TSC_Journal.Journal_Date_Heure_Action DESC"
        If BDD.ExecuteSelectParam(SQL, "Histo", ds, Hote_Id, Now.Date.AddYears(-1)) Then
            grdHisto.DataSource = ds.Tables("Histo")
        End If
    End Sub
#End Region

End Class
