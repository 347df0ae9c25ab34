' Reads and writes the database rows for one creance. It manages the creance's subsidy
' attributions and computes its totals of rappels, journal movements and pending TSC_DiskTG
' entries. CreationSubventionAttrib, ModificationSubvention and SuppressionSubvention each build
' one INSERT, UPDATE or DELETE on ELRETRA_SubventionAttrib. The Get routines build aggregate
' SELECTs and return their sums through ByRef arguments or a DataSet. Each routine runs its SQL
' through BDD and, on failure, shows BDD.ErrorMessage in a message box and returns False (or -1
' for creation), so callers must check the result before using any ByRef output.
Partial Public Class ELRETRA

    '*******************************************************************************************************
    ' Routines liées au Rappels
    '*******************************************************************************************************
    '-------------------------------------------------------------------------------
    ' Insertion Subvention Déjà attribuée
    '-------------------------------------------------------------------------------
    Public Shared Function CreationSubventionAttrib(ByVal Creance_Id As Integer, ByVal Subvention_Id As Integer, ByVal SubventionMotif_Id As Integer, _
                                                    ByVal Montant As Integer, ByVal Taux As Integer, ByVal Paiement_Separe As Boolean, ByVal Avant_RP As Boolean, _
                                                    ByVal SubventionAttrib_Num As Integer) As Integer
        Dim SQL As String
        Dim rs As DataSet
        ' -1 is the failure value: it is returned both when the id cannot be fetched and when the
        ' insert fails, so callers can test for a negative result.
        Dim SubventionAttrib_Id As Integer = -1

        ' The key is taken from NextId before the INSERT, so the new row's id is known in advance
        ' and can be returned without reading it back.
        SQL = "SELECT NextId('ELRETRA_SubventionAttrib') "
        rs = New DataSet
        If Not BDD.ExecuteSelect(SQL, "SA_Id", rs, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Return SubventionAttrib_Id
        Else
            ' Reads the first cell of the first row, so the NextId query must return at least one
            ' row.
            SubventionAttrib_Id = CInt(rs.Tables(0).Rows(0).Item(0))

            SQL = "INSERT INTO ELRETRA_SubventionAttrib ("
            SQL += "SubventionAttrib_id, "
            SQL += "Creance_Id, "
            SQL += "Subvention_Id, "
            SQL += "SubventionMotif_Id, "
            SQL += "SubventionAttrib_Mnt, "
            SQL += "SubventionAttrib_Taux, "
            SQL += "SubventionAttrib_Constat, "
            SQL += "SubventionAttrib_Num, "
            SQL += "SubventionAttrib_Paiement_Separe, "
            SQL += "SubventionAttrib_Avant_RP "
            SQL += ") "

            SQL += "VALUES ("
            SQL += SubventionAttrib_Id & ", "
            SQL += Creance_Id & ", "
            SQL += Subvention_Id & ", "
            SQL += SubventionMotif_Id & ", "

            ' A zero amount or rate is stored as Null, so 0 cannot be saved in these columns. For
            ' example, Montant = 0 and Taux = 15 produce "Null, 15, ".
            SQL += IIf(Montant = 0, "Null", Montant) & ", "
            SQL += IIf(Taux = 0, "Null", Taux) & ", "
            ' SubventionAttrib_Constat is always Null on creation and is not touched by
            ' ModificationSubvention.
            SQL += "Null, "

            SQL += SubventionAttrib_Num & ", "

            ' The Booleans are appended in their VB string form, True or False, so the database
            ' must accept those words as boolean literals.
            SQL += Paiement_Separe & ", "
            SQL += Avant_RP & ")"

            ' If the insert fails, the id already taken from NextId is not used, and -1 is
            ' returned in its place.
            If Not BDD.ExecuteInsert(SQL, False) Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                Return -1
            End If
        End If

        Return SubventionAttrib_Id
    End Function

    ''' <summary>
    ''' Rewrites every editable column of one attribution by its id. Creance_Id and
    ''' SubventionAttrib_Constat are left unchanged.
    ''' </summary>
    Public Shared Function ModificationSubvention(ByVal SA_Id As Integer, ByVal Subvention_Id As Integer, ByVal SubventionMotif_Id As Integer, _
                                                ByVal Montant As Integer, ByVal Taux As Integer, ByVal Paiement_Separe As Boolean, ByVal Avant_RP As Boolean, _
                                                ByVal SubventionAttrib_Num As Integer) As Boolean
        Dim SQL As String

        SQL = "  UPDATE ELRETRA_SubventionAttrib "
        SQL += " SET "
        SQL += "   Subvention_Id = " & Subvention_Id & ", "
        SQL += "   SubventionMotif_Id = " & SubventionMotif_Id & ", "

        ' The zero-to-Null rule here is narrower than on creation. Montant becomes Null only when
        ' the rate is non-zero, and Taux becomes Null only when the amount is non-zero. So Montant
        ' = 0 with Taux = 20 gives Null and 20, but Montant = 0 with Taux = 0 stores 0 in both
        ' columns.
        SQL += "   SubventionAttrib_Mnt = " & IIf(Montant = 0 And Taux <> 0, "Null", Montant) & ", "

        SQL += "   SubventionAttrib_Taux = " & IIf(Taux = 0 And Montant <> 0, "Null", Taux) & ", "

        SQL += "   SubventionAttrib_Paiement_Separe = " & Paiement_Separe & ", "
        SQL += "   SubventionAttrib_Avant_RP = " & Avant_RP & ", "
        SQL += "   SubventionAttrib_Num = " & SubventionAttrib_Num & " "
        SQL += " WHERE SubventionAttrib_Id = " & SA_Id

        If Not BDD.ExecuteUpdate(SQL, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Deletes one attribution by its id. It only returns False when BDD.ExecuteDelete reports
    ''' failure.
    ''' </summary>
    Public Shared Function SuppressionSubvention(ByVal SA_Id As Integer) As Boolean
        Dim SQL As String

        SQL = "  DELETE FROM ELRETRA_SubventionAttrib "
        SQL += " WHERE SubventionAttrib_Id = " & SA_Id

        If Not BDD.ExecuteDelete(SQL, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Returns three signed rappel totals for a creance through AvRP, ApRP and Separe. It returns
    ''' False, leaving them unchanged, if the query fails.
    ''' </summary>
    Public Shared Function GetTotauxRappel(ByVal Creance_Id As Integer, _
                                           ByRef AvRP As Integer, ByRef ApRP As Integer, ByRef Separe As Integer) As Boolean
        Dim SQL As String
        Dim rs As DataSet

        rs = New DataSet

        ' The three sums split the rows by the two flags. Rows with Paiement_Separe set all go to
        ' the separate total whatever their Avant_RP. The other rows are split by Avant_RP. Rows
        ' of family 6 are subtracted rather than added. For example, a family 1 row of 100 and a
        ' family 6 row of 30, both before RP and not separate, give TotalRappelAvantRP = 70.
        SQL = "  SELECT SUM(CASE WHEN Rappel_Paiement_Separe = False AND Rappel_Avant_RP = True  THEN "
        SQL += "               CASE Rappel_Famille = " & 6 & " WHEN True THEN -Rappel_Mnt_Rappel WHEN False THEN Rappel_Mnt_Rappel END "
        SQL += "            End) As TotalRappelAvantRP,"
        SQL += "        SUM(CASE WHEN Rappel_Paiement_Separe = False AND Rappel_Avant_RP = False THEN "
        SQL += "               CASE Rappel_Famille = " & 6 & " WHEN True THEN -Rappel_Mnt_Rappel WHEN False THEN Rappel_Mnt_Rappel END "
        SQL += "            End) As TotalRappelApresRP,"
        SQL += "        SUM(CASE WHEN Rappel_Paiement_Separe = True THEN "
        SQL += "               CASE Rappel_Famille = " & 6 & " WHEN True THEN -Rappel_Mnt_Rappel WHEN False THEN Rappel_Mnt_Rappel END "
        SQL += "            End) As TotalRappelSepare"
        SQL += " FROM  ELRETRA_Rappel"
        SQL += " WHERE Creance_Id = " & Creance_Id

        If Not BDD.ExecuteSelect(SQL, "TotauxRappel", rs) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Return False
        End If

        ' SUM over no matching rows yields NULL, which is turned into 0 here. A creance with no
        ' rappels therefore gets three zeros and True.
        AvRP = IIf(IsDBNull(rs.Tables(0).Rows(0).Item("TotalRappelAvantRP")), 0, rs.Tables(0).Rows(0).Item("TotalRappelAvantRP"))
        ApRP = IIf(IsDBNull(rs.Tables(0).Rows(0).Item("TotalRappelApresRP")), 0, rs.Tables(0).Rows(0).Item("TotalRappelApresRP"))
        Separe = IIf(IsDBNull(rs.Tables(0).Rows(0).Item("TotalRappelSepare")), 0, rs.Tables(0).Rows(0).Item("TotalRappelSepare"))

        Return True
    End Function

    ''' <summary>
    ''' Fills dtRappel with one row per advance type and family branch. Each row holds the
    ''' before-RP, after-RP and separate rappel amounts. Unlike GetTotauxRappel, no family is
    ''' negated, and family 6 rows appear in none of the branches.
    ''' </summary>
    Public Shared Function GetTotauxRappelParTypeAvance(ByVal Creance_Id As Integer, ByRef dtRappel As DataSet) As Boolean
        Dim SQL As String
        ' The caller's DataSet is replaced by a fresh one, so any tables it held are not kept.
        dtRappel = New DataSet

        '-- 11.06.2010 -- Ajout du montant Separe et modif affichage
        SQL = "  SELECT ELRETRA_Source.TypeAvance_Id, TypeAvance_Num,"
        SQL += "   SUM(CASE WHEN Rappel_Paiement_Separe = False AND Rappel_Avant_RP = True  THEN Rappel_Mnt_Rappel ELSE 0 END) As MntRappelParTypeAvanceAvRP,"
        SQL += "   SUM(CASE WHEN Rappel_Paiement_Separe = False AND Rappel_Avant_RP = False THEN Rappel_Mnt_Rappel ELSE 0 END) As MntRappelParTypeAvanceApRP,"
        SQL += "   SUM(CASE WHEN Rappel_Paiement_Separe = True  THEN Rappel_Mnt_Rappel ELSE 0 END) As MntRappelParTypeAvanceSepare"
        SQL += " FROM ELRETRA_Rappel"
        SQL += "   INNER JOIN ELRETRA_Creance ON ELRETRA_Creance.Creance_Id = ELRETRA_Rappel.Creance_Id"
        SQL += "   INNER JOIN ELRETRA_EtabConfig ON ELRETRA_EtabConfig.Etab_Id = ELRETRA_Creance.Etab_Id"
        ' Family 4 rappels are attributed to the advance type of the source set as
        ' EtabConfig_SourceBourse for the creance's establishment.
        SQL += "   INNER JOIN ELRETRA_Source ON ELRETRA_Source.Source_Id = ELRETRA_EtabConfig.EtabConfig_SourceBourse"
        SQL += "   INNER JOIN ELRETRA_TypeAvance ON ELRETRA_TypeAvance.TypeAvance_Id = ELRETRA_Source.TypeAvance_Id"
        SQL += " WHERE ELRETRA_Creance.Creance_Id = " & Creance_Id
        SQL += "   AND Rappel_Famille = " & 4
        SQL += " GROUP BY ELRETRA_Source.TypeAvance_Id, ELRETRA_TypeAvance.TypeAvance_Num"
        ' HAVING tests the total across all three buckets. A group with +50 before RP and -50
        ' separate is therefore dropped even though two of its columns are non-zero.
        SQL += "   HAVING SUM(Rappel_Mnt_Rappel) <> 0"
        ' UNION ALL keeps duplicates, so the same TypeAvance_Id can appear in up to three rows,
        ' one per branch. Consumers must add them together if they need one figure per type.
        SQL += " UNION ALL "

        ' Families 1 and 2 are grouped under the establishment's
        ' EtabConfig_TypeAvanceRappelEncaiss, whatever their source.
        SQL += " SELECT EtabConfig_TypeAvanceRappelEncaiss, TypeAvance_Num,"
        SQL += "   SUM(CASE WHEN Rappel_Paiement_Separe = False AND Rappel_Avant_RP = True  THEN Rappel_Mnt_Rappel ELSE 0 END) As MntRappelParTypeAvanceAvRP,"
        SQL += "   SUM(CASE WHEN Rappel_Paiement_Separe = False AND Rappel_Avant_RP = False THEN Rappel_Mnt_Rappel ELSE 0 END) As MntRappelParTypeAvanceApRP,"
        SQL += "   SUM(CASE WHEN Rappel_Paiement_Separe = True  THEN Rappel_Mnt_Rappel ELSE 0 END) As MntRappelParTypeAvanceSepare"
        SQL += " FROM ELRETRA_Rappel"
        SQL += "   INNER JOIN ELRETRA_Creance ON ELRETRA_Creance.Creance_Id = ELRETRA_Rappel.Creance_Id"
        SQL += "   INNER JOIN ELRETRA_EtabConfig ON ELRETRA_EtabConfig.Etab_Id = ELRETRA_Creance.Etab_Id"
        SQL += "   INNER JOIN ELRETRA_TypeAvance ON ELRETRA_TypeAvance.TypeAvance_Id = ELRETRA_EtabConfig.EtabConfig_TypeAvanceRappelEncaiss"
        SQL += " WHERE ELRETRA_Creance.Creance_Id = " & Creance_Id
        SQL += "   AND Rappel_Famille IN (" & 1 & ", " & 2 & ")"
        SQL += " GROUP BY EtabConfig_TypeAvanceRappelEncaiss, ELRETRA_TypeAvance.TypeAvance_Num"
        SQL += "   HAVING SUM(Rappel_Mnt_Rappel) <> 0"
        SQL += " UNION ALL "

        ' Family 5 rappels take their advance type from the source of the subsidy on the rappel
        ' itself. Rows with no matching Subvention_Id are dropped by the inner join.
        SQL += " SELECT ELRETRA_Source.TypeAvance_Id, TypeAvance_Num,"
        SQL += "   SUM(CASE WHEN Rappel_Paiement_Separe = False AND Rappel_Avant_RP = True  THEN Rappel_Mnt_Rappel ELSE 0 END) As MntRappelParTypeAvanceAvRP,"
        SQL += "   SUM(CASE WHEN Rappel_Paiement_Separe = False AND Rappel_Avant_RP = False THEN Rappel_Mnt_Rappel ELSE 0 END) As MntRappelParTypeAvanceApRP,"
        SQL += "   SUM(CASE WHEN Rappel_Paiement_Separe = True  THEN Rappel_Mnt_Rappel ELSE 0 END) As MntRappelParTypeAvanceSepare"
        SQL += " FROM ELRETRA_Rappel"
        SQL += "   INNER JOIN ELRETRA_Creance ON ELRETRA_Creance.Creance_Id = ELRETRA_Rappel.Creance_Id"
        SQL += "   INNER JOIN ELRETRA_Subvention ON ELRETRA_Subvention.Subvention_Id = ELRETRA_Rappel.Subvention_Id"
        SQL += "   INNER JOIN ELRETRA_Source ON ELRETRA_Subvention.Source_Id = ELRETRA_Source.Source_Id"
        SQL += "   INNER JOIN ELRETRA_TypeAvance ON ELRETRA_TypeAvance.TypeAvance_Id = ELRETRA_Source.TypeAvance_Id"
        SQL += " WHERE ELRETRA_Creance.Creance_Id = " & Creance_Id
        SQL += "   AND Rappel_Famille = " & 5
        SQL += " GROUP BY ELRETRA_Source.TypeAvance_Id, ELRETRA_TypeAvance.TypeAvance_Num"
        SQL += "   HAVING SUM(Rappel_Mnt_Rappel) <> 0"
        ' This ORDER BY applies to the whole union, sorting the combined rows by TypeAvance_Num.
        SQL += " ORDER BY TypeAvance_Num"

        If Not BDD.ExecuteSelect(SQL, "TotauxMntRappelParTypeAvance", dtRappel) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Returns in Mnt the reaffectation balance, received minus given, optionally limited to one
    ''' advance type. A TypeAvance_Id of 0 means no type filter.
    ''' </summary>
    Public Shared Function GetTotauxReaffect(ByVal Creance_Id As Integer, ByRef Mnt As Integer, Optional ByVal TypeAvance_Id As Integer = 0) As Boolean
        Dim SQL As String
        Dim rs As DataSet
        Dim mntREc As Integer
        Dim mntDonnees As Integer

        rs = New DataSet

        'Réaffectations entrantes
        SQL = "  SELECT SUM(" & vbTab & "COALESCE(J.Journal_Mnt_Debit, 0) ) As TotalReaffectRecues"
        SQL += " FROM TSC_Journal AS J"
        SQL += "   INNER JOIN TSC_JournalCreance AS JC ON J.Journal_Id = JC.Journal_Id"
        SQL += " WHERE J.Journal_Acte = " & 1005
        SQL += "   AND J.Compte_Id <> " & 0
        SQL += "   AND J.Journal_Mnt_Debit IS NOT NULL "
        SQL += "   AND J.Journal_Piece IN ("
        SQL += "          SELECT DISTINCT J2.Journal_Piece"
        SQL += "          FROM TSC_Journal AS J2"
        SQL += "            INNER JOIN TSC_JournalCreance AS JC2 ON JC2.Journal_Id = J2.Journal_Id "
        SQL += "          WHERE J2.Journal_Acte = " & 1005
        SQL += "            AND J2.Compte_Id <> " & 0
        SQL += "            AND J2.Journal_Mnt_Credit IS NOT NULL "
        SQL += "            AND JC2.Creance_Id = " & Creance_Id
        SQL += "          ) "

        ' The type filter is applied to the outer debit lines only. The pieces are chosen from the
        ' creance's credit lines without regard to their type.
        If TypeAvance_Id <> 0 Then
            SQL += " AND JC.TypeAvance_Id = " & TypeAvance_Id
        End If

        If Not BDD.ExecuteSelect(SQL, "TotauxReaffectRecues", rs) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Return False
        End If

        'Réaffectations sortantes
        SQL = "  SELECT SUM(" & vbTab & "COALESCE(J.Journal_Mnt_Debit, 0) ) As TotalReaffectDonnees"
        SQL += " FROM TSC_Journal AS J"
        SQL += "   INNER JOIN TSC_JournalCreance AS JC ON J.Journal_Id = JC.Journal_Id"
        SQL += " WHERE J.Journal_Acte = " & 1005
        SQL += "   AND J.Compte_Id <> " & 0
        SQL += "   AND J.Journal_Mnt_Debit IS NOT NULL "
        ' The given amount counts the debit lines linked directly to this creance. These lines are
        ' also counted in the received total above whenever they fall in one of its pieces.
        SQL += "   AND JC.Creance_Id = " & Creance_Id

        If TypeAvance_Id <> 0 Then
            SQL += " AND JC.TypeAvance_Id = " & TypeAvance_Id
        End If

        If Not BDD.ExecuteSelect(SQL, "TotauxReaffectDonnees", rs) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Return False
        End If

        mntREc = 0
        mntDonnees = 0

        If Not IsDBNull(rs.Tables("TotauxReaffectRecues").Rows(0).Item("TotalReaffectRecues")) Then
            ' CInt converts the sum, whose type depends on the database, to an Integer.
            mntREc = CInt(rs.Tables("TotauxReaffectRecues").Rows(0).Item("TotalReaffectRecues"))
        End If

        If Not IsDBNull(rs.Tables("TotauxReaffectDonnees").Rows(0).Item("TotalReaffectDonnees")) Then
            mntDonnees = CInt(rs.Tables("TotauxReaffectDonnees").Rows(0).Item("TotalReaffectDonnees"))
        End If

        ' For example, 300 received and 120 given give Mnt = 180. A negative result means more was
        ' given than received.
        Mnt = mntREc - mntDonnees
        Return True
    End Function

    ''' <summary>
    ''' Sums the credit amounts of act 1004 journal lines linked to the creance, for all advance
    ''' types. Mnt is 0 when there are none.
    ''' </summary>
    Public Shared Function GetTotauxTransfert(ByVal Creance_Id As Integer, ByRef Mnt As Integer) As Boolean
        Dim SQL As String
        Dim rs As DataSet

        rs = New DataSet

        SQL = "  SELECT SUM(" & vbTab & "COALESCE(J.Journal_Mnt_Credit, 0) ) As TotalTransfert"
        SQL += " FROM TSC_Journal AS J"
        SQL += "   INNER JOIN TSC_JournalCreance AS JC ON J.Journal_Id = JC.Journal_Id"
        SQL += " WHERE J.Journal_Acte = " & 1004
        SQL += "   AND JC.Creance_Id = " & Creance_Id

        If Not BDD.ExecuteSelect(SQL, "TotauxTransfert", rs) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Return False
        End If

        Mnt = IIf(IsDBNull(rs.Tables(0).Rows(0).Item("TotalTransfert")), 0, rs.Tables(0).Rows(0).Item("TotalTransfert"))
        Return True
    End Function

    ''' <summary>
    ''' Same pattern as GetTotauxTransfert, but for act 1001 lines.
    ''' </summary>
    Public Shared Function GetTotauxEncaissement(ByVal Creance_Id As Integer, ByRef Mnt As Integer) As Boolean
        Dim SQL As String
        Dim rs As DataSet

        rs = New DataSet

        SQL = "  SELECT SUM(" & vbTab & "COALESCE(J.Journal_Mnt_Credit, 0) ) As TotalEncaiss"
        SQL += " FROM TSC_Journal AS J"
        SQL += "   INNER JOIN TSC_JournalCreance AS JC ON J.Journal_Id = JC.Journal_Id"
        SQL += " WHERE J.Journal_Acte = " & 1001
        SQL += "   AND JC.Creance_Id = " & Creance_Id

        If Not BDD.ExecuteSelect(SQL, "TotauxEncaiss", rs) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Return False
        End If

        Mnt = IIf(IsDBNull(rs.Tables(0).Rows(0).Item("TotalEncaiss")), 0, rs.Tables(0).Rows(0).Item("TotalEncaiss"))
        Return True
    End Function

    ''' <summary>
    ''' Returns two figures. Mnt is the credit total of act 1002 journal lines. MntAttenteValidation
    ''' is the amount still waiting in TSC_DiskTG rows flagged as prelevements.
    ''' </summary>
    Public Shared Function GetTotauxPrelevement(ByVal Creance_Id As Integer, ByRef Mnt As Integer, ByRef MntAttenteValidation As Integer) As Boolean
        Dim SQL As String
        Dim rs As DataSet

        rs = New DataSet

        SQL = "  SELECT SUM(" & vbTab & "COALESCE(J.Journal_Mnt_Credit, 0) ) As TotalPrelev"
        SQL += " FROM TSC_Journal AS J"
        SQL += "   INNER JOIN TSC_JournalCreance AS JC ON J.Journal_Id = JC.Journal_Id"
        SQL += " WHERE J.Journal_Acte = " & 1002
        SQL += "   AND JC.Creance_Id = " & Creance_Id

        If Not BDD.ExecuteSelect(SQL, "TotauxPrelev", rs) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Return False
        End If

        ' Mnt is set before the second query runs. If that query fails, the function returns False
        ' but Mnt has already changed.
        Mnt = IIf(IsDBNull(rs.Tables("TotauxPrelev").Rows(0).Item("TotalPrelev")), 0, rs.Tables("TotauxPrelev").Rows(0).Item("TotalPrelev"))

        ' TSC_DiskTG rows are selected by creance and the DiskTG_Prelevement flag only, with no
        ' advance-type or account condition.
        SQL = "  SELECT SUM(" & vbTab & "COALESCE(DiskTG_Mnt, 0)) As TotalPrelevAttenteValidation"
        SQL += " FROM TSC_DiskTG "
        SQL += " WHERE Creance_Id = " & Creance_Id
        SQL += "   AND DiskTG_Prelevement = True "

        If Not BDD.ExecuteSelect(SQL, "TotauxPrelevAttenteValidation", rs) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Return False
        End If

        MntAttenteValidation = IIf(IsDBNull(rs.Tables("TotauxPrelevAttenteValidation").Rows(0).Item("TotalPrelevAttenteValidation")), _
                                    0, rs.Tables("TotauxPrelevAttenteValidation").Rows(0).Item("TotalPrelevAttenteValidation"))

        Return True
    End Function

    ''' <summary>
    ''' Mirrors GetTotauxPrelevement for repayments. It sums debit amounts, not credits, of act 1003
    ''' lines and the non-prelevement TSC_DiskTG rows. A non-zero TypeAvance_Id restricts both
    ''' totals to that type.
    ''' </summary>
    Public Shared Function GetTotauxRemboursement(ByVal Creance_Id As Integer, ByRef Mnt As Integer, _
                                                  ByRef MntAttenteValidation As Integer, Optional ByVal TypeAvance_Id As Integer = 0) As Boolean
        Dim SQL As String
        Dim rs As DataSet

        rs = New DataSet

        SQL = "  SELECT SUM(" & vbTab & "COALESCE(J.Journal_Mnt_Debit, 0)) As TotalRmb"
        SQL += " FROM TSC_Journal AS J"
        SQL += "   INNER JOIN TSC_JournalCreance AS JC ON J.Journal_Id = JC.Journal_Id"
        SQL += " WHERE J.Journal_Acte = " & 1003
        SQL += "   AND JC.Creance_Id = " & Creance_Id
        ' With TypeAvance_Id = 0 the journal total covers every type, including lines whose type
        ' is Null.
        If TypeAvance_Id <> 0 Then SQL += " AND JC.TypeAvance_Id = " & TypeAvance_Id

        If Not BDD.ExecuteSelect(SQL, "TotauxRmb", rs) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Return False
        End If

        Mnt = IIf(IsDBNull(rs.Tables("TotauxRmb").Rows(0).Item("TotalRmb")), 0, rs.Tables("TotauxRmb").Rows(0).Item("TotalRmb"))

        SQL = "  SELECT SUM(" & vbTab & "COALESCE(DiskTG_Mnt, 0)) As TotalRmbAttenteValidation"
        SQL += " FROM TSC_DiskTG "
        SQL += " WHERE Creance_Id = " & Creance_Id
        SQL += "   AND DiskTG_Prelevement = False "
        ' Rows with Compte_Id = -1 are left out of the pending total.
        SQL += "   AND Compte_Id <> -1 "
        ' With no type given, pending rows must still have a TypeAvance_Id. So untyped TSC_DiskTG
        ' rows are never counted, while untyped journal lines are counted in Mnt.
        If TypeAvance_Id <> 0 Then
            SQL += " AND TypeAvance_Id = " & TypeAvance_Id
        Else
            SQL += " AND TypeAvance_Id IS NOT Null "
        End If

        If Not BDD.ExecuteSelect(SQL, "TotauxRmbAttenteValidation", rs) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Return False
        End If

        ' Like Mnt in the prelevement routine, this pending total falls back to 0 when no row
        ' matches.
        MntAttenteValidation = IIf(IsDBNull(rs.Tables("TotauxRmbAttenteValidation").Rows(0).Item("TotalRmbAttenteValidation")), 0, rs.Tables("TotauxRmbAttenteValidation").Rows(0).Item("TotalRmbAttenteValidation"))

        Return True
    End Function

End Class
