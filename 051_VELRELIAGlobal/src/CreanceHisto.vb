' Loads the fee account of one host for one period, together with its totals, balance and
' optionally the maximum balance of each advance type. The constructor sets the host and period,
' then calls SelectCreance to fill the read-only properties from the matching ELRETRA_Creance row.
' Only when a row is found does it fill the public amount and rate fields through ELRETRA helpers
' and compute mntSoldePeriode from them. With bCalculAvancesMax set, InitAvanceMax builds
' lstAvance and credits each entry through AjouterAvanceDansLstAvance. The correction regime is
' queried lazily on first read of its two properties, and failed selects are reported in message
' boxes.
Imports VELRELIA.Data
Imports VELRELIA.Configuration
Imports VELRELIA.Message
Imports System.Windows.Forms
Imports VELRELIA.Data.Ressources

''' <summary>
''' Fee account of one host for one period, read from ELRETRA_Creance; a Creance_Id of -1 means none was
''' found.
''' </summary>
Public Class CreanceHisto

    ''' <summary>
    ''' Shared by every method of the instance to report select failures and configuration errors.
    ''' </summary>
    Private msgBox As New VELRELIA.Message.MessageBox

#Region "Propriétées"
    Private _Categorie_Id As String
    Public ReadOnly Property Categorie_Id() As String
        Get
            Return _Categorie_Id
        End Get
    End Property

    ''' <summary>
    ''' -1 is the "no account" sentinel that the constructor and IsEmpty test before doing any
    ''' further work.
    ''' </summary>
    Private _Creance_Id As Integer = -1
    Public ReadOnly Property Creance_Id() As Integer
        Get
            Return _Creance_Id
        End Get
    End Property

    Private _Creance_Lib As String = String.Empty
    Public ReadOnly Property Creance_Lib() As String
        Get
            Return _Creance_Lib
        End Get
    End Property

    Private _Division_Divcod As String
    Public ReadOnly Property Division_Divcod() As String
        Get
            Return _Division_Divcod
        End Get
    End Property

    Private _Etab_Id As Integer = -1
    Public ReadOnly Property Etab_Id() As Integer
        Get
            Return _Etab_Id
        End Get
    End Property

    Private _Forfait_Id As Integer = -1
    Public ReadOnly Property Forfait_Id() As Integer
        Get
            Return _Forfait_Id
        End Get
    End Property

    Private _Hote_Id As Integer = -1
    Public ReadOnly Property Hote_Id() As Integer
        Get
            Return _Hote_Id
        End Get
    End Property

    ''' <summary>
    ''' SelectCreance assigns -1 to this field when no row matches, so Mode must accept that value.
    ''' </summary>
    Private _Hote_Mode As Mode
    Public ReadOnly Property Hote_Mode() As Mode
        Get
            Return _Hote_Mode
        End Get
    End Property

    Private _Niveau_Id As Integer
    Public ReadOnly Property Niveau_Id() As Integer
        Get
            Return _Niveau_Id
        End Get
    End Property

    Private _Periode_Id As Integer = -1
    Public ReadOnly Property Periode_Id() As Integer
        Get
            Return _Periode_Id
        End Get
    End Property

    Private _Regime_Lib As String

    ''' <summary>
    ''' Returns the regime label read from the Regime_Lib column, a String, not a numeric
    ''' identifier.
    ''' </summary>
    Public ReadOnly Property Regime_Id() As String
        Get
            Return _Regime_Lib
        End Get
    End Property

    ''' <summary>
    ''' Nothing means "not loaded yet"; SelectCreance resets it to Nothing so the next read
    ''' recomputes it.
    ''' </summary>
    Private _RegimeCorrection_Lib As String = Nothing

    Public ReadOnly Property RegimeCorrection_Lib() As String
        Get
            ' InitRegimeCorrection sets both this label and RegimeCorrection_Id in one query, so
            ' either property triggers the load.
            If _RegimeCorrection_Lib Is Nothing Then
                InitRegimeCorrection()
            End If
            Return _RegimeCorrection_Lib
        End Get
    End Property

    Private _RegimeCorrection_Id As Integer = -1
    Public ReadOnly Property RegimeCorrection_Id() As Integer
        Get
            ' When no sub-account row qualifies, the id stays -1, so every read of this property
            ' runs InitRegimeCorrection again.
            If _RegimeCorrection_Id = -1 Then
                InitRegimeCorrection()
            End If
            Return _RegimeCorrection_Id
        End Get
    End Property

#End Region

    ''' <summary>
    ''' The public amount and rate fields below keep their 0 defaults when no account row is found.
    ''' </summary>
    Public bContentieux As Boolean = False
    Public mntForfait As Integer = 0
    Public mntRO As Integer = 0
    Public txSubvZ As Integer = 0
    Public mntBourseAvRP As Integer = 0
    Public mntBourseSepare As Integer = 0
    Public txSubvA As Integer = 0
    Public mntSubvAvRP As Integer = 0
    Public mntSubvSepare As Integer = 0
    Public txSubvB As Integer = 0
    Public mntRappelAvRP As Integer = 0
    Public mntRappelSepare As Integer = 0
    Public txRP As Integer = 0
    Public mntBourseApRP As Integer = 0
    Public txSubvC As Integer = 0
    Public mntSubvApRP As Integer = 0
    Public txSubvD As Integer = 0
    Public mntRappelApRP As Integer = 0
    Public mntPrelevements As Integer = 0
    Public mntPrelevementsAttenteValidation As Integer = 0
    Public mntEncaissements As Integer = 0
    Public mntReaffectations As Integer = 0
    Public mntTransferts As Integer = 0
    Public mntRemboursements As Integer = 0
    Public mntRemboursementsAttenteValidation As Integer = 0
    Public mntPaiementsSepares As Integer = 0
    Public mntPaiementsSeparesAttenteValidation As Integer = 0
    ''' <summary>
    ''' Stays Nothing unless the constructor was asked for maximum advances and an account exists.
    ''' </summary>
    Public lstAvance As System.Collections.ArrayList = Nothing
    ''' <summary>
    ''' Passed to CalculSoldeCreanceEtInitMontantTaux after the rates, then read by InitAvanceMax; a
    ''' value of 0 adds nothing to any advance type.
    ''' </summary>
    Public mntSubvTauxZ As Integer = 0
    Public mntSubvTauxA As Integer = 0
    Public mntSubvTauxB As Integer = 0
    Public mntRP As Integer = 0
    Public mntSubvTauxC As Integer = 0
    Public mntSubvTauxD As Integer = 0
    Public mntSoldePeriode As Integer = 0

    ''' <summary>
    ''' The optional flag adds the advance computation, which runs several more queries and helper
    ''' calls.
    ''' </summary>
    Public Sub New(ByVal HoteId As Integer, ByVal PeriodeId As Integer, Optional ByVal bCalculAvancesMax As Boolean = False)
        Me._Hote_Id = HoteId
        Me._Periode_Id = PeriodeId

        ' Must run first, because every later call is keyed on the _Creance_Id that it sets.
        SelectCreance()

        If Me._Creance_Id <> -1 Then

            mntForfait = ELRETRA.GetTotalForfait(Me._Creance_Id)
            mntRO = ELRETRA.GetTotalRO(Me._Creance_Id)
            ELRETRA.GetTotauxBourse(Me._Creance_Id, mntBourseAvRP, mntBourseApRP, mntBourseSepare)
            ELRETRA.GetTotauxSubvention(Me._Creance_Id, mntSubvAvRP, mntSubvApRP, mntSubvSepare, txSubvZ, txSubvA, txSubvB, txSubvC, txSubvD)
            ELRETRA.GetTotauxRappel(Me._Creance_Id, mntRappelAvRP, mntRappelApRP, mntRappelSepare)
            txRP = ELRETRA.GetTotalTauxRemiseVariable(Me._Creance_Id, 1)
            ELRETRA.GetTotauxJournal(Me._Creance_Id, mntPrelevements, mntEncaissements, mntReaffectations, mntTransferts, mntRemboursements, mntPaiementsSepares, mntPrelevementsAttenteValidation, mntRemboursementsAttenteValidation, mntPaiementsSeparesAttenteValidation)
            ' Runs only after all totals are gathered, since they are its inputs; the separate
            ' amounts, mntPaiementsSepares and the three awaiting-validation amounts are not
            ' passed to it.
            mntSoldePeriode = ELRETRA.CalculSoldeCreanceEtInitMontantTaux(mntForfait, mntRO, txSubvZ, mntBourseAvRP, txSubvA, mntSubvAvRP, txSubvB, mntRappelAvRP, txRP, mntBourseApRP, txSubvC, mntSubvApRP, txSubvD, mntRappelApRP, mntPrelevements, mntEncaissements, mntReaffectations, mntTransferts, mntRemboursements, mntSubvTauxZ, mntSubvTauxA, mntSubvTauxB, mntRP, mntSubvTauxC, mntSubvTauxD)
            If bCalculAvancesMax Then
                ' On failure only a generic message is shown, and lstAvance may hold a partly
                ' credited list.
                If Not InitAvanceMax() Then
                    msgBox.Show("Erreur dans la fonction InitAvanceMax")
                End If
            End If
        End If

    End Sub


    ''' <summary>
    ''' Fills the account properties from the first ELRETRA_Creance row that matches the host and
    ''' period.
    ''' </summary>
    Private Sub SelectCreance()

        Dim dsCreance As New DataSet
        Dim sSQL As String

        sSQL = "SELECT * "
        sSQL &= "FROM ELRETRA_Creance "
        sSQL &= "WHERE ELRETRA_Creance.Hote_Id = " & Me._Hote_Id & " "
        sSQL &= vbTab & "AND ELRETRA_Creance.Periode_Id = " & Me._Periode_Id & " "
        ' On a failed select the fields keep their prior values, so on a new instance _Creance_Id
        ' stays -1 and IsEmpty returns True.
        If Not BDD.ExecuteSelect(sSQL, "Creance", dsCreance) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        _RegimeCorrection_Lib = Nothing
        ' If several rows match, only the first one is used.
        If dsCreance.Tables(0).Rows.Count > 0 Then
            Me._Creance_Id = dsCreance.Tables(0).Rows(0)!Creance_Id
            Me._Creance_Lib = dsCreance.Tables(0).Rows(0)!Creance_Lib
            Me._Etab_Id = dsCreance.Tables(0).Rows(0)!Etab_Id
            Me._Hote_Mode = dsCreance.Tables(0).Rows(0)!Hote_Mode
            Me._Regime_Lib = dsCreance.Tables(0).Rows(0)!Regime_Lib
            Me._Division_Divcod = dsCreance.Tables(0).Rows(0)!Division_Divcod
            Me._Niveau_Id = dsCreance.Tables(0).Rows(0)!Niveau_Id
            Me._Categorie_Id = dsCreance.Tables(0).Rows(0)!Categorie_Id
            ' Forfait_Id is the only column checked for DBNull here; a null becomes -1.
            Me._Forfait_Id = IIf(IsDBNull(dsCreance.Tables(0).Rows(0)!Forfait_Id), -1, dsCreance.Tables(0).Rows(0)!Forfait_Id)
            Me.bContentieux = dsCreance.Tables(0).Rows(0)!Creance_Contentieux
        Else
            ' Restores the sentinels so that a reused instance with no match reports empty.
            Me._Creance_Id = -1
            Me._Creance_Lib = String.Empty
            Me._Etab_Id = -1
            Me._Hote_Mode = -1
            Me._Regime_Lib = String.Empty
            Me._Division_Divcod = String.Empty
            Me._Niveau_Id = -1
            Me._Categorie_Id = String.Empty
            Me._Forfait_Id = -1
            Me.bContentieux = False
        End If

    End Sub

    ''' <summary>
    ''' Returns True only when every step completes; each Exit Function returns the default False.
    ''' </summary>
    Private Function InitAvanceMax() As Boolean

        Dim bRetour As Boolean = False

        ' A fresh list on every call, so repeated calls do not accumulate credits.
        lstAvance = New ArrayList

        Dim dsCompteAvance As DataSet
        Dim dsCompteEtab As New DataSet, sSQL As String
        dsCompteAvance = New DataSet

        ' The ORDER BY fixes the order of the lstAvance entries to TypeAvance_Num.
        sSQL = "  SELECT TypeAvance_Num, TypeAvance_Id, Compte_Id "
        sSQL &= " FROM ELRETRA_TypeAvance "
        sSQL &= " ORDER BY TypeAvance_Num "
        If Not BDD.ExecuteSelect(sSQL, "CompteAvance", dsCompteAvance, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        ElseIf dsCompteAvance.Tables("CompteAvance").Rows.Count = 0 Then
            msgBox.Show("Veuillez vérifier votre configuration des excédents droits constatés", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End If

        Dim dr As DataRow
        For Each dr In dsCompteAvance.Tables("CompteAvance").Rows
            ' Every configured advance type gets one entry, starting at zero, before any amount is
            ' credited.
            Dim avc As New ELRETRA.Avance
            avc.TypeAvance = dr("TypeAvance_Id")
            avc.Compte = dr("Compte_Id")
            avc.Solde = 0

            avc.SoldeMax = 0
            avc.SoldeAprèsEquilibrage = 0

            lstAvance.Add(avc)
        Next

        Dim montantSubv As Integer
        Dim montantRappel As Integer
        Dim MontantReaff As Integer


        Dim idBourses As Integer = -1
        Dim idMontantRappel As Integer = -1
        ' Reads which advance type receives bursaries, through the bursary source, and which one
        ' receives collections, for this account's establishment.
        sSQL = "  SELECT ELRETRA_Source.TypeAvance_Id As TypeAvance_Bourse, EtabConfig_TypeAvanceRappelEncaiss "
        sSQL &= " FROM ELRETRA_EtabConfig "
        sSQL &= "   INNER JOIN ELRETRA_Source ON ELRETRA_EtabConfig.EtabConfig_SourceBourse = ELRETRA_Source.Source_Id "
        sSQL &= "   INNER JOIN ELRETRA_Creance ON ELRETRA_EtabConfig.Etab_Id = ELRETRA_Creance.Etab_Id "
        sSQL &= " WHERE Creance_Id = " & Me._Creance_Id
        If Not BDD.ExecuteSelect(sSQL, "CompteEtab", dsCompteEtab, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        ElseIf dsCompteEtab.Tables("CompteEtab").Rows.Count = 0 Then
            msgBox.Show("Veuillez vérifier la configuration droits constatés de votre établissement", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End If

        ' Only the first configuration row is used.
        idBourses = dsCompteEtab.Tables("CompteEtab").Rows(0)!TypeAvance_Bourse
        idMontantRappel = dsCompteEtab.Tables("CompteEtab").Rows(0)!EtabConfig_TypeAvanceRappelEncaiss

        '########### Calcul des bourses #################"'
        '--------- Ajout des bourses dans l'avance max ---------"
        If (mntBourseAvRP + mntBourseApRP) <> 0 Then
            ' Bursaries before and after the variable discount are credited together;
            ' mntBourseSepare is not included.
            AjouterAvanceDansLstAvance(idBourses, mntBourseAvRP + mntBourseApRP, lstAvance)
        End If

        ' il n'y a pas d'étape de séparation des encaissements c'est la raison pour laquelle les encaissements sont ajoutés dans les avances max

        If mntEncaissements + mntPrelevements + mntTransferts <> 0 Then
            ' For example, collections 100, direct debits 50 and transfers -20 credit 130 to the
            ' collection type; if they cancel to 0 nothing is credited.
            AjouterAvanceDansLstAvance(idMontantRappel, mntEncaissements + mntPrelevements + mntTransferts, lstAvance)
        End If

        Dim dsMnt As DataSet = Nothing

        ' récupération des montants de subvention par type d'avance
        ' liés aux subventions
        If ELRETRA.GetTotauxMntSubventionsParTypeAvance(Me._Creance_Id, dsMnt) Then
            Dim dr2 As DataRow
            For Each dr2 In dsMnt.Tables(0).Rows
                montantSubv = IIf(IsDBNull(dr2!MntSubvParTypeAvanceAvRP), 0, dr2!MntSubvParTypeAvanceAvRP)
                MontantReaff = IIf(IsDBNull(dr2!MntSubvParTypeAvanceApRP), 0, dr2!MntSubvParTypeAvanceApRP)
                AjouterAvanceDansLstAvance(dr2!TypeAvance_Id, (montantSubv + MontantReaff), lstAvance)
            Next
        Else
            ' The helper failing makes the function return False without any message from this
            ' method.
            Exit Function
        End If

        Dim ID_TypeAvance_Z As Integer = 0
        Dim ID_TypeAvance_A As Integer = 0
        Dim ID_TypeAvance_B As Integer = 0
        Dim ID_TypeAvance_C As Integer = 0
        Dim ID_TypeAvance_D As Integer = 0
        ' The advance types linked to the subsidy rates are fetched only when at least one rate
        ' amount is non-zero; otherwise the IDs stay 0 and the lines below add nothing.
        If mntSubvTauxZ <> 0 _
            OrElse mntSubvTauxA <> 0 _
            OrElse mntSubvTauxB <> 0 _
            OrElse mntSubvTauxC <> 0 _
            OrElse mntSubvTauxD <> 0 Then
            ' récupération des types d'avances liés
            ' aux taux de subvention
            ' s'il y a des mont.BB accordés
            If Not ELRETRA.GetTypeAvanceTauxSubventions(Me._Creance_Id, _
                                                    ID_TypeAvance_Z, _
                                                    ID_TypeAvance_A, _
                                                    ID_TypeAvance_B, _
                                                    ID_TypeAvance_C, _
                                                    ID_TypeAvance_D) Then
                Exit Function
            End If
        End If
        ' Each non-zero rate amount goes to the advance type returned for its rate.
        If mntSubvTauxZ <> 0 Then AjouterAvanceDansLstAvance(ID_TypeAvance_Z, mntSubvTauxZ, lstAvance)
        If mntSubvTauxA <> 0 Then AjouterAvanceDansLstAvance(ID_TypeAvance_A, mntSubvTauxA, lstAvance)
        If mntSubvTauxB <> 0 Then AjouterAvanceDansLstAvance(ID_TypeAvance_B, mntSubvTauxB, lstAvance)
        If mntSubvTauxC <> 0 Then AjouterAvanceDansLstAvance(ID_TypeAvance_C, mntSubvTauxC, lstAvance)
        If mntSubvTauxD <> 0 Then AjouterAvanceDansLstAvance(ID_TypeAvance_D, mntSubvTauxD, lstAvance)

        '############ calcul des rappels #################"'
        '------ Ajout des rempbougsements par types d'avance

        dsMnt = Nothing

        ' récupération des montants de rappels par type d'avance
        If ELRETRA.GetTotauxRappelParTypeAvance(Me._Creance_Id, dsMnt) Then
            Dim dr2 As DataRow
            For Each dr2 In dsMnt.Tables(0).Rows
                montantRappel = IIf(IsDBNull(dr2!MntRappelParTypeAvanceAvRP), 0, dr2!MntRappelParTypeAvanceAvRP)
                MontantReaff = IIf(IsDBNull(dr2!MntRappelParTypeAvanceApRP), 0, dr2!MntRappelParTypeAvanceApRP)
                AjouterAvanceDansLstAvance(dr2!TypeAvance_Id, montantRappel + MontantReaff, lstAvance)
            Next
        Else
            Exit Function
        End If

        ' A Nothing result is treated as failure and returns False.
        Dim dsReaff As DataSet = ELRETRA.GetTotauxReaffectRemboursementParTypeAvance(Me._Creance_Id)

        If dsReaff Is Nothing Then
            Exit Function
        End If

        Dim MntReaff As Integer = 0
        ' Subtracts the amount already paid out per type; for example, SoldeMax 300 with
        ' TotalSorti 120 gives 180, and a type with no row keeps its value. The result can drop
        ' below zero.
        For Each avc As ELRETRA.Avance In lstAvance
            ' Only the first matching row's TotalSorti is used for each type.
            Dim rows() As DataRow = dsReaff.Tables(0).Select("TypeAvance_Id = " & avc.TypeAvance)
            If rows.Length > 0 Then
                MntReaff = rows(0).Item("TotalSorti")
            Else
                MntReaff = 0
            End If
            avc.SoldeMax = avc.SoldeMax - MntReaff
        Next
        bRetour = True

        Return bRetour
    End Function

    ''' <summary>
    ''' Performs a linear search of lstAv by advance type and credits the amount to that entry's
    ''' SoldeMax.
    ''' </summary>
    Private Sub AjouterAvanceDansLstAvance(ByVal TypeAvance_Id As Integer, ByVal Montant As Integer, ByRef lstAv As ArrayList)

        Dim avc As ELRETRA.Avance

        For Each avc In lstAv
            If avc.TypeAvance = TypeAvance_Id Then
                ' Only the first entry with a matching type is credited; an amount whose type has
                ' no entry from ELRETRA_TypeAvance is dropped without any message.
                avc.SoldeMax += Montant
                Exit Sub
            End If
        Next

    End Sub

    ''' <summary>
    ''' Picks the regime of the highest-numbered sub-account whose days sum above zero, falling back
    ''' to the account's own regime with id -1.
    ''' </summary>
    Private Sub InitRegimeCorrection()

        'Ajout 20130225 Incident MP009 page régularisation
        Try
            _RegimeCorrection_Lib = _Regime_Lib
            _RegimeCorrection_Id = -1

            Dim ds As New DataSet
            ' For example, sub-account 1 with 10 days on regime X and sub-account 2 with 0 days:
            ' the HAVING clause drops 2, so X is used.
            Dim sSQL As String = "  SELECT SousCreance_Num, Regime_Lib, Regime_Id, SUM(SousCreance_Nb_Jour) "
            sSQL &= " FROM ELRETRA_SousCreance "
            sSQL &= "   INNER JOIN ELRETRA_Forfait USING (Forfait_Id) "
            sSQL &= " WHERE ELRETRA_SousCreance.Creance_Id = " & _Creance_Id
            sSQL &= " GROUP BY SousCreance_Num, Regime_Lib, Regime_Id "
            sSQL &= " HAVING SUM(SousCreance_Nb_Jour) > 0 "
            sSQL &= " ORDER BY SousCreance_Num DESC "
            sSQL &= " LIMIT 1 "
            ' On a failed select the fallback label and id set above remain.
            If Not BDD.ExecuteSelect(sSQL, "SousCreance", ds) Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            If ds.Tables(0).Rows.Count > 0 Then
                _RegimeCorrection_Lib = ds.Tables(0).Rows(0).Item("Regime_Lib")
                _RegimeCorrection_Id = ds.Tables(0).Rows(0).Item("Regime_Id")
            End If
        Catch ex As Exception
            _RegimeCorrection_Lib = _Regime_Lib
            _RegimeCorrection_Id = -1
        End Try
    End Sub

    Public Function IsEmpty() As Boolean
        ' True when no ELRETRA_Creance row matched Hote_Id and Periode_Id, or when the select failed.
        Return Me._Creance_Id = -1
    End Function

End Class
