Partial Public Class CollectiviteValraZo
    Inherits Collectivite

    ''' <summary>
    ''' Applique aux dossiers actuels les inscriptions saisies pour l'année scolaire qui commence
    ''' (TSF_HoteInscription), pour un établissement ou, avec -1, pour tous ceux de la Région ; la
    ''' synchronisation notée est celle que lit IsApplicationInscriptionsRequise.
    ''' </summary>
    Public Shared Function AppliquerInscriptionsAnneeSuivanteValraZo(ByVal iEtabId As Integer) As Boolean
        Dim bResultat As Boolean = False
        Dim bTransEnCours As Boolean = False
        Dim sMessages As String = ""
        Dim sAnneeSco As String = Data.GetAnneeScolaire(Now)
        Dim ds As New DataSet

        Try
            If Not BDD.ExecuteSelectParam("SELECT AnneeSco_Id FROM TSC_AnneeSco WHERE AnneeSco_Annee_Sco LIKE @p0", "AnneeSco", ds, sAnneeSco & "%") Then Throw New Exception(BDD.ErrorMessage)
            If ds.Tables("AnneeSco").Rows.Count = 0 Then Throw New Exception("L'année scolaire '" & sAnneeSco & "' n'existe pas.")
            If Not BDD.ExecuteSelect("SELECT Regime_Id, Regime_Defaut_Mode, Regime_Defaut_Tarif_Self FROM TSF_Regime", "Qualite", ds, False) Then Throw New Exception(BDD.ErrorMessage)

            Dim sListeEtab As String = CStr(iEtabId)
            If iEtabId < 1 Then sListeEtab = GetListeEtabConcernes(CollectiviteSpecificite.ValraZo)
            If sListeEtab.Trim.Length = 0 Then Throw New Exception("Aucun établissement n'est configuré en lien avec la Région Ile de France.")

            Data.CommencerTransaction(True)
            bTransEnCours = True
            For Each sEtabId As String In sListeEtab.Split(","c)
                Dim iNbInscriptions As Integer = 0
                For Each drInscription As DataRow In GetInscriptions(CInt(ds.Tables("AnneeSco").Rows(0)("AnneeSco_Id")), CInt(sEtabId)).Tables("Inscriptions").Rows
                    If Not AppliquerInscription(drInscription, True, True, ds.Tables("Qualite"), sAnneeSco) Then Throw New Exception("Inscription de l'élève " & drInscription("Hote_Id") & " non appliquée.")
                    iNbInscriptions += 1
                Next
                If sMessages.Length > 0 Then sMessages &= vbCrLf
                sMessages &= Variables.ListEtabConfig.Item(CInt(sEtabId)).Etab_Nom & " : " & iNbInscriptions & " inscriptions '" & sAnneeSco & "' appliquées."
            Next
            Data.FinirTransaction(True)
            bTransEnCours = False
            bResultat = True

        Catch ex As Exception
            If sMessages.Length > 0 Then sMessages &= vbCrLf
            sMessages &= ex.Message
            If bTransEnCours Then
                Try
                    Data.AnnulerTransaction(True)
                Catch
                End Try
            End If
        End Try

        Try
            Evenement.SetEvenSynchro(Acte.Synchro_ValraZo_AppliquerInscription, bResultat, sMessages, Now)
        Catch
        End Try

        MessageBox.Show(sMessages, Application.ProductName, MessageBoxButtons.OK, IIf(bResultat, MessageBoxIcon.Information, MessageBoxIcon.Error))
        Return bResultat
    End Function

    ''' <summary>
    ''' Configuration par défaut du module : qualités et justificatifs de la Région (tables vides
    ''' seulement), tranches connues, source d'aide « C.R. », tarifs Self des tranches et ligne de
    ''' COL_IdfConfig. L'association des qualités et l'aide ELRETRA restent à saisir.
    ''' </summary>
    Public Shared Sub AutoConfigurer()
        Dim ds As New DataSet
        Dim iTarifDefaut As Integer = UN_MOINS

        Data.CommencerTransaction(True)
        Try
            If Not BDD.ExecuteSelect("SELECT (SELECT COUNT(*) FROM COL_IdfRegimeEleve) AS NbRegime, (SELECT COUNT(*) FROM COL_IdfTypeJustQf) AS NbTypeJustQf, (SELECT COUNT(*) FROM COL_IdfTrancheTarif) AS NbTranche", "Nb", ds, False) Then Throw New Exception(BDD.ErrorMessage)
            If CInt(ds.Tables("Nb").Rows(0)("NbRegime")) = 0 Then AutoRemplirTable_RegimeEleve()
            If CInt(ds.Tables("Nb").Rows(0)("NbTypeJustQf")) = 0 Then AutoRemplirTable_TypeJustQf()
            If CInt(ds.Tables("Nb").Rows(0)("NbTranche")) = 0 Then AutoRemplirTable_TrancheTarif()

            ' Tarifs de la tranche la plus basse et de la plus haute de la dernière année
            If Not BDD.ExecuteSelect("SELECT Annee, Code FROM COL_IdfTrancheTarif WHERE Annee = (SELECT MAX(Annee) FROM COL_IdfTrancheTarif) ORDER BY Vqf", "Tranche", ds, False) Then Throw New Exception(BDD.ErrorMessage)
            Dim drTranches As DataRowCollection = ds.Tables("Tranche").Rows
            If drTranches.Count > 0 Then
                iTarifDefaut = DevinerTarifIdPourTranche(drTranches(0)("Annee"), drTranches(0)("Code"))
                AutoAssocierTarifAuxTranches(iTarifDefaut, DevinerTarifIdPourTranche(drTranches(0)("Annee"), drTranches(drTranches.Count - 1)("Code")))
            End If

            If Not BDD.ExecuteDelete("DELETE FROM COL_IdfConfig", False) Then Throw New Exception(BDD.ErrorMessage)
            If Not BDD.ExecuteCommandParam("INSERT INTO COL_IdfConfig (Tarif_Id, Source_Id) VALUES (@p0, @p1)", If(iTarifDefaut < 1, CObj(DBNull.Value), iTarifDefaut), AutoCreerSourceAide()) Then Throw New Exception(BDD.ErrorMessage)

            Data.FinirTransaction(True)
        Catch
            Data.AnnulerTransaction(False)
            Throw
        End Try
    End Sub

End Class
