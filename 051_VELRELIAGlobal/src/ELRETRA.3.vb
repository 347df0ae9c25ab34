' Reads and writes the receivables stored in ELRETRA_Creance and their ledger lines in
' TSC_Journal, which are linked through TSC_JournalCreance rows. Balances are credit minus debit,
' taken over the establishment's EtabConfig_CompteCreance, EtabConfig_CompteCreancePassee and
' EtabConfig_CompteContentieux accounts plus every account listed in ELRETRA_TypeAvance.
' GetListeSoldeCreance, GetSoldeCreance and GetSoldeDroitConstates all use this same account set,
' so it must be changed in all three together. Postings go through TransfertEntreComptesELRETRA,
' which writes journal lines via Journal and links each one to its receivable with
' InsertJournalCreance. Queries are built by string concatenation and run through BDD. Most
' failures show a message box and return an empty string, Nothing, False or a non-positive key
' instead of throwing.
Option Strict Off
Option Explicit On

Imports VELRELIA.Data
Imports VELRELIA.Donnee
Imports VELRELIA.Conversion
Imports VELRELIA.Message


Partial Public Class ELRETRA


#Region "Fabrique de document ELRETRA"

    '''-----------------------------------------------------------------------------
    ''' <summary>
    '''   Permet de charger le contenu RTF de l'id d'un texte d'une mise en recouvrement
    ''' </summary>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public Shared Function GetEditionELRETRA_RTF(ByVal EditionTexte_Id As Integer) As String

        ' The text is looked up by its numeric id. On a query error a message box is shown and an
        ' empty string is returned, which is also what is returned when no row matches, so callers
        ' cannot tell the two cases apart.
        Dim strRequete As String = String.Empty
        Dim dsELRETRA As New DataSet


        strRequete = "  SELECT EditionTexte_ContenuRTF "
        strRequete &= " FROM ELRETRA_EditionTexte "
        strRequete &= " WHERE	EditionTexte_Id = " & EditionTexte_Id

        If BDD.ExecuteSelect(strRequete, "EditionELRETRA_RTF", dsELRETRA) = False Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return ""
        End If

        ' Only the first row is read, so if several rows share the id the others are ignored.
        If dsELRETRA.Tables("EditionELRETRA_RTF").Rows.Count > 0 Then
            Return dsELRETRA.Tables("EditionELRETRA_RTF").Rows(0).Item("EditionTexte_ContenuRTF")
        Else
            Return ""
        End If

    End Function


    '''' Fonctions de fabrication du document de la Mise en Recouvrement ELRETRA ''''

    '''-----------------------------------------------------------------------------
    ''' <summary>
    '''   Permet de charger le Titre d'une mise en recouvrement
    ''' </summary>
    ''' <param name="Edition_Num">Num de l'edition</param>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public Shared Function GetEditionELRETRA_Titre(ByVal Edition_Num As Integer) As String

        ' This follows the same pattern as GetEditionELRETRA_RTF: it returns the title of the
        ' edition whose Edition_Num matches, or an empty string when the query fails (after a
        ' message box) or finds nothing.
        Dim strRequete As String = String.Empty
        Dim dsEditionELRETRA_Titre As New DataSet


        strRequete = "  SELECT Edition_Titre "
        strRequete &= " FROM ELRETRA_Edition "
        strRequete &= " WHERE	Edition_Num = " & Edition_Num

        If BDD.ExecuteSelect(strRequete, "EditionELRETRA_Titre", dsEditionELRETRA_Titre) = False Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return ""
        End If

        If dsEditionELRETRA_Titre.Tables("EditionELRETRA_Titre").Rows.Count > 0 Then
            Return dsEditionELRETRA_Titre.Tables("EditionELRETRA_Titre").Rows(0).Item("Edition_Titre")
        Else
            Return ""
        End If

    End Function

    '''-----------------------------------------------------------------------------
    ''' <summary>
    ''' retourne les créances de type forfaitaire d'une période ainsi que
    ''' éventuellement leurs avances
    ''' </summary>
    ''' <param name="lstHoteId">Id des hotes pour filtrer la requete</param>
    ''' <param name="lstPeriodeId">Id de la période pour filtrer la requete</param>
    ''' <param name="type">index du type de montant total da la créance. Ex: SoldeCreance > 0</param>
    ''' <param name="AvecAvanceChild">[optionel] Créer une table comportant les avances et la relier à la table principale</param>
    ''' <returns>DataSet contenant les créances et les avances d'une période.</returns>
    ''' <remarks></remarks>
    Public Shared Function GetListeSoldeCreance(Optional ByVal lstHoteId As String = "", _
                                                Optional ByVal lstPeriodeId As String = Nothing, _
                                                Optional ByVal type As TypeSoldeCreance = TypeSoldeCreance.Toutes, _
                                                Optional ByVal AvecAvanceChild As Boolean = True) As DataSet

        Dim strRequete As String = String.Empty
        Dim dsListeSoldeCreance As New DataSet

        ' Seuls des identifiants numériques sont acceptés dans les listes
        If lstHoteId IsNot Nothing Then lstHoteId = System.Text.RegularExpressions.Regex.Replace(lstHoteId, "[^0-9,\s]", "")
        ' The regular expression removes every character except digits, commas and whitespace, so
        ' each list reaches the IN clauses below as a comma-separated series of numbers; for
        ' example "12, 15a;" becomes "12, 15".
        If lstPeriodeId IsNot Nothing Then lstPeriodeId = System.Text.RegularExpressions.Regex.Replace(lstPeriodeId, "[^0-9,\s]", "")

        strRequete = "  SELECT J.Hote_Id, Cr.Periode_Id, Cr.Creance_Id, Cr.Creance_Lib, Cr.Compte_Id,"
        ' Amounts are summed as integers and shown divided by 100. A net of 12345 (credits 15000,
        ' debits 2655) is displayed as 123.45 through the '9990D99' mask, while SoldeCreance_Num
        ' keeps the raw integer 12345 for numeric comparisons.
        strRequete &= "   To_Char(FLOAT4(SUM( COALESCE(J.Journal_Mnt_Credit,0) - COALESCE(J.Journal_Mnt_Debit,0) )) / 100 , '9990D99') As SoldeCreance, "
        strRequete &= "   SUM( COALESCE(J.Journal_Mnt_Credit,0) - COALESCE(J.Journal_Mnt_Debit,0) ) As SoldeCreance_Num "
        strRequete &= " FROM ELRETRA_Creance AS Cr"
        strRequete &= " INNER JOIN ELRETRA_EtabConfig AS EC ON EC.Etab_Id = Cr.Etab_Id"
        strRequete &= " INNER JOIN TSC_Periode AS P ON P.Periode_Id = Cr.Periode_Id"
        strRequete &= " INNER JOIN TSC_JournalCreance AS JC ON JC.Creance_Id = Cr.Creance_Id"
        strRequete &= " INNER JOIN TSC_Journal AS J ON J.Journal_Id = JC.Journal_Id"
        strRequete &= " INNER JOIN TSC_Compte AS Cpt ON Cpt.Compte_Id = J.Compte_Id"
        ' Only journal lines posted on the three configured receivable accounts or on an account
        ' attached to an advance type count toward the balance. GetSoldeCreance and
        ' GetSoldeDroitConstates filter on the same account set, so a change here must be repeated
        ' there.
        strRequete &= " WHERE	(  J.Compte_Id = EC.EtabConfig_CompteCreance"
        strRequete &= " 	    OR J.Compte_Id = EC.EtabConfig_CompteCreancePassee"
        strRequete &= " 	    OR J.Compte_Id = EC.EtabConfig_CompteContentieux"
        strRequete &= " 	    OR J.Compte_Id IN (" _
                      & "SELECT ELRETRA_TypeAvance.Compte_Id FROM ELRETRA_TypeAvance" _
                      & ")"
        strRequete &= " 	    )"

        ' Ajout de la clause sur le filtre des périodes
        If lstPeriodeId <> Nothing AndAlso lstPeriodeId.Trim.Length > 0 Then
            strRequete &= " AND P.Periode_Id IN (" & lstPeriodeId.Trim & ")"
        End If

        ' Ajout de la clause sur le filtre des hôtes
        If lstHoteId.Trim.Length > 0 Then
            strRequete &= " AND Cr.Hote_Id IN ( " & lstHoteId.Trim & " )"
        End If

        ' Rows are restricted to the establishments returned by Autorisation.GetListEtab, whose
        ' text is inserted as is into the IN clause.
        strRequete &= "   AND Cr.Etab_Id IN (" & Autorisation.GetListEtab() & ") "

        ' Hote_Id is taken from the journal line, not from the receivable. A receivable whose
        ' lines carry several hosts therefore yields several rows with the same Creance_Id.
        strRequete &= " GROUP BY J.Hote_Id, Cr.Periode_Id, Cr.Creance_Id, Cr.Creance_Lib, Cr.Compte_Id"

        ' Ajout de la clause sur le filtre du montant total des créances
        ' Soldé (TotalMontantDeDroitConstatés = 0),
        ' Avancé (= TotalMontantDeDroitConstatés > 0),
        ' Resté Dû (< TotalMontantDeDroitConstatés < 0)
        If type <> TypeSoldeCreance.Toutes Then
            strRequete &= " HAVING SUM( COALESCE(J.Journal_Mnt_Credit,0) - COALESCE(J.Journal_Mnt_Debit,0) )"
            Select Case type
                Case TypeSoldeCreance.CreancesAvecAvance
                    strRequete &= " > 0"
                Case TypeSoldeCreance.CreancesZero
                    strRequete &= " = 0"
                Case TypeSoldeCreance.CreancesAvecResteDu
                    strRequete &= " < 0"
            End Select
        End If

        strRequete &= " ORDER BY Hote_Id, Periode_Id, Creance_Id"
        ' A failed query returns Nothing rather than an empty DataSet, so callers must check for
        ' Nothing before reading tables.
        If BDD.ExecuteSelect(strRequete, "ListeSoldeCreance", dsListeSoldeCreance) = False Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If


        If AvecAvanceChild Then
            ' The advance query groups by receivable and advance type over lines whose
            ' TSC_JournalCreance row carries a TypeAvance_Id. It has neither the account filter
            ' nor the HAVING filter of the first query, so it can return receivables that are
            ' absent from ListeSoldeCreance.
            strRequete = "  SELECT Cr.Creance_Id, TA.TypeAvance_Id, TA.TypeAvance_Num, TA.TypeAvance_Lib,"
            strRequete &= " 	To_Char(FLOAT4(SUM( COALESCE(J.Journal_Mnt_Credit,0) - COALESCE(J.Journal_Mnt_Debit,0) )) / 100, '9990D99') As SoldeAvance"
            strRequete &= " FROM ELRETRA_Creance AS Cr"
            strRequete &= " INNER JOIN TSC_Periode AS P ON P.Periode_Id = Cr.Periode_Id"
            strRequete &= " INNER JOIN TSC_JournalCreance AS JC ON JC.Creance_Id = Cr.Creance_Id"
            strRequete &= " INNER JOIN TSC_Journal AS J ON J.Journal_Id = JC.Journal_Id"
            strRequete &= " INNER JOIN ELRETRA_TypeAvance AS TA ON TA.TypeAvance_Id = JC.TypeAvance_Id"
            strRequete &= " WHERE	JC.TypeAvance_Id IS NOT NULL"

            ' Ajout de la clause sur le filtre des périodes
            If lstPeriodeId <> Nothing AndAlso lstPeriodeId.Trim.Length > 0 Then
                strRequete &= " AND P.Periode_Id IN (" & lstPeriodeId.Trim & ")"
            End If

            ' Ajout de la clause sur le filtre des hôtes
            If lstHoteId.Trim.Length > 0 Then
                strRequete &= " AND Cr.Hote_Id IN ( " & lstHoteId.Trim & " )"
            End If

            strRequete &= "   AND Cr.Etab_Id IN (" & Autorisation.GetListEtab() & ") "

            strRequete &= " GROUP BY Cr.Creance_Id, TA.TypeAvance_Id, TA.TypeAvance_Num, TA.TypeAvance_Lib"
            strRequete &= " ORDER BY Creance_Id, TypeAvance_Num"

            ' Both tables are loaded into the same DataSet so the relation below can link them. On
            ' failure the whole result is discarded and Nothing is returned, even though the first
            ' table had loaded.
            If BDD.ExecuteSelect(strRequete, "AvanceChild", dsListeSoldeCreance) = False Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return Nothing
            Else
                Dim Col_Parent As DataColumn
                Dim col_child As DataColumn
                Dim Relation As DataRelation

                Col_Parent = dsListeSoldeCreance.Tables("ListeSoldeCreance").Columns("Creance_Id")
                col_child = dsListeSoldeCreance.Tables("AvanceChild").Columns("Creance_Id")
                ' The last argument False creates the relation without unique or foreign key
                ' constraints. This is needed because parent Creance_Id values can repeat (one row
                ' per host) and child rows can point to receivables the first query filtered out.
                ' GetChildRows on a parent row then returns that receivable's advance balances.
                Relation = New DataRelation("rel", Col_Parent, col_child, False)
                dsListeSoldeCreance.Relations.Add(Relation)
            End If
        End If

        Return dsListeSoldeCreance

    End Function

#End Region


    '''' Fonctions de mise à jour des journaux et create. ELRETRA utilise cette fonction ''''

    '''-----------------------------------------------------------------------------
    ''' <summary>
    '''   Permet de savoir si un hote a payé l'intégralitée d'une facture
    ''' </summary>
    ''' <param name="Creance_Id">Id de la créance de facturation</param>
    ''' <param name="SoldeCreance">Solde de la créance</param>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    Public Shared Function GetSoldeCreance(ByVal Creance_Id As Integer, ByRef SoldeCreance As Integer) As Boolean

        ' Puts the raw credit-minus-debit sum of one receivable, over the same accounts as
        ' GetListeSoldeCreance, into SoldeCreance. As in the HAVING cases there, a positive value
        ' means more was credited than debited.
        Dim strRequete As String = String.Empty
        Dim dsSoldeCreance As New DataSet

        strRequete = "  SELECT Cr.Creance_Id, "
        strRequete &= "   SUM( COALESCE(J.Journal_Mnt_Credit,0) - COALESCE(J.Journal_Mnt_Debit,0) ) As SoldeCreance "
        strRequete &= " FROM ELRETRA_Creance AS Cr"
        strRequete &= " INNER JOIN ELRETRA_EtabConfig AS EC ON EC.Etab_Id = Cr.Etab_Id "
        strRequete &= " INNER JOIN TSC_Periode AS P ON P.Periode_Id = Cr.Periode_Id "
        strRequete &= " INNER JOIN TSC_JournalCreance AS JC ON JC.Creance_Id = Cr.Creance_Id "
        strRequete &= " INNER JOIN TSC_Journal AS J ON J.Journal_Id = JC.Journal_Id "
        strRequete &= " WHERE	(  J.Compte_Id = EC.EtabConfig_CompteCreance "
        strRequete &= " 	    OR J.Compte_Id = EC.EtabConfig_CompteCreancePassee "
        strRequete &= " 	    OR J.Compte_Id = EC.EtabConfig_CompteContentieux "
        strRequete &= " 	    OR J.Compte_Id IN (" _
                      & "SELECT ELRETRA_TypeAvance.Compte_Id FROM ELRETRA_TypeAvance" _
                      & ") "

        strRequete &= " 	    )"
        strRequete &= " AND Cr.Creance_Id = " & Creance_Id
        strRequete &= " GROUP BY Cr.Creance_Id "
        If BDD.ExecuteSelect(strRequete, "SoldeCreance", dsSoldeCreance) = False Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' No row means no qualifying journal line, which is reported as a zero balance with True.
        ' False is returned only when the query itself fails.
        If dsSoldeCreance.Tables(0).Rows.Count > 0 Then
            ' The SQL sum is converted implicitly to Integer because Option Strict is Off.
            SoldeCreance = dsSoldeCreance.Tables(0).Rows(0).Item("SoldeCreance")
            Return True
        Else
            SoldeCreance = 0
            Return True
        End If

    End Function

    '''-----------------------------------------------------------------------------
    ''' <summary>
    '''   Permet de récupérer le cumul des droits constatés de l'hote
    ''' </summary>
    ''' <param name="_HoteId">Id de l'hote</param>
    ''' <param name="_SoldeDroitConstates">Montant cumulé dû par l'hote</param>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    Public Shared Function GetSoldeDroitConstates(ByVal _HoteId As Integer, ByRef _SoldeDroitConstates As Integer) As Boolean

        ' Reads precomputed per-account balances from TSC_HoteCompteSolde instead of summing
        ' journal lines. It uses the same account set as the receivable queries, for the host's
        ' own establishment taken from TSF_Hote.
        Dim dsELRETRA As New DataSet
        ' An aggregate without GROUP BY returns exactly one row, and COALESCE turns the sum over
        ' no rows into 0, so the Else branch below only covers an empty table.
        Dim strRequete As String = "  SELECT COALESCE(SUM(HoteCompteSolde_Solde),0) AS SoldeELRETRA "
        strRequete &= " FROM TSC_HoteCompteSolde "
        strRequete &= "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = TSC_HoteCompteSolde.Hote_Id "
        strRequete &= "   INNER JOIN ELRETRA_EtabConfig ON ELRETRA_EtabConfig.Etab_Id = TSF_Hote.Etab_Id "
        strRequete &= " WHERE TSC_HoteCompteSolde.Hote_Id = " & _HoteId
        strRequete &= "   AND (   TSC_HoteCompteSolde.Compte_Id = ELRETRA_EtabConfig.EtabConfig_CompteCreance "
        strRequete &= "        OR TSC_HoteCompteSolde.Compte_Id = ELRETRA_EtabConfig.EtabConfig_CompteCreancePassee "
        strRequete &= "        OR TSC_HoteCompteSolde.Compte_Id = ELRETRA_EtabConfig.EtabConfig_CompteContentieux "
        strRequete &= "        OR TSC_HoteCompteSolde.Compte_Id IN (" _
                      & "SELECT ELRETRA_TypeAvance.Compte_Id FROM ELRETRA_TypeAvance" _
                      & ") "
        strRequete &= "       ) "
        If BDD.ExecuteSelect(strRequete, "SoldeDroitConstates", dsELRETRA) = False Then
            System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, System.Windows.Forms.Application.ProductName, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            Return False
        Else
            If dsELRETRA.Tables("SoldeDroitConstates").Rows.Count > 0 Then
                ' CInt converts the SQL sum to Integer; a sum outside the Integer range throws an
                ' OverflowException.
                _SoldeDroitConstates = CInt(dsELRETRA.Tables("SoldeDroitConstates").Rows(0).Item("SoldeELRETRA"))
            Else
                _SoldeDroitConstates = 0
            End If
        End If

        Return True

    End Function


    ''' <summary>
    ''' Insère l'enregistrement dans TSC_JournalCreance en effectuant une sélection 'NextVal'
    ''' sur la séquence de clé primaire
    ''' </summary>
    ''' <param name="Journal_Id">Clé du journal à lier</param>
    ''' <param name="Creance_Id">Clé de la créance à lier</param>
    ''' <returns>La clé primaire du nouvel enregistrement, -1 si erreur</returns>
    ''' <remarks></remarks>
    Public Shared Function InsertJournalCreance(ByVal Journal_Id As Integer, ByVal Creance_Id As Integer, Optional ByVal Source_Id As Integer = 0, Optional ByVal TypeAvance_Id As Integer = 0) As Integer

        ' The key is taken from NextId('TSC_JournalCreance') before the insert, so the caller
        ' receives it without a second query.
        Dim JournalCreance_Id As Integer = 0
        Dim dsCreance As New DataSet
        Dim strRequete As String

        strRequete = "SELECT NextId('TSC_JournalCreance')"

        If BDD.ExecuteStoredProcedure(strRequete, dsCreance, False) = False Then
            ' A failure to get the key returns 0 with no message, while a failed insert returns -1
            ' after one. TransfertEntreComptesELRETRA tests for a result of at least 1, so both
            ' count as failure there.
            Return 0
        End If

        JournalCreance_Id = dsCreance.Tables(0).Rows(0).Item(0)

        strRequete = "INSERT INTO TSC_JournalCreance "
        strRequete &= "(JournalCreance_Id, Journal_Id, JournalCreance_Tag, Creance_Id, JournalCreance_Constat, Source_Id, TypeAvance_Id) "
        strRequete &= "VALUES ("
        strRequete &= JournalCreance_Id & ", "
        strRequete &= Journal_Id & ", "
        strRequete &= "'', "
        strRequete &= Creance_Id & ", "
        strRequete &= "Null, "
        ' Zero marks "no source" and "no advance type": IIf turns it into SQL Null and otherwise
        ' writes the number, so TypeAvance_Id 7 writes 7 and TypeAvance_Id 0 writes Null.
        strRequete &= IIf(Source_Id = 0, "Null", Source_Id) & ", "
        strRequete &= IIf(TypeAvance_Id = 0, "Null", TypeAvance_Id) & " "
        strRequete &= ")"

        If BDD.ExecuteInsert(strRequete, False) = False Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        Else
            Return JournalCreance_Id
        End If

    End Function

    '''-----------------------------------------------------------------------------
    ''' <summary>
    ''' Modifier la division d'une créance
    ''' </summary>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    Public Shared Function ModifierDivisionCreance(ByVal Division_Divcod As String, ByVal Creance_Id As Integer, Optional ByVal bWithMessage As Boolean = True) As Boolean

        ' Any failure inside the Try ends in the Catch, and GererRetourErreur then supplies the
        ' method's return value.
        Try
            Dim dsInfo As New DataSet
            Dim drInfo As DataRow
            Dim strRequete As String

            strRequete = "  SELECT Division_Divcod "
            strRequete &= " FROM ELRETRA_Creance "
            strRequete &= " WHERE Creance_Id = " & Creance_Id
            If Not BDD.ExecuteSelect(strRequete, "InfosActuelles", dsInfo, False) Then
                Throw New Exception(BDD.ErrorMessage)
            End If

            ' Rows(0) requires the receivable to exist. With no matching row it throws
            ' IndexOutOfRangeException, which the Catch handles like a database error.
            drInfo = dsInfo.Tables("InfosActuelles").Rows(0)

            ' The comparison ignores case and surrounding blanks, so " abc" and "ABC" count as
            ' equal and no UPDATE is issued; only a real change writes the row.
            If drInfo("Division_Divcod").ToUpper.Trim.CompareTo(Division_Divcod.ToUpper.Trim) <> 0 Then
                strRequete = " UPDATE ELRETRA_Creance SET "
                ' The value written is Division_Divcod as passed, not the trimmed upper-case form
                ' used in the comparison.
                strRequete &= "   Division_Divcod = " & Convert.ToTxtBDD(Division_Divcod)
                strRequete &= " WHERE Creance_Id = " & Creance_Id
                If Not BDD.ExecuteUpdate(strRequete, False) Then
                    Throw New Exception(BDD.ErrorMessage)
                End If
            End If

            Return True

        Catch ex As Exception
            ' Not bWithMessage is passed in the position where InsererBaremePeriode passes
            ' bThrowExceptionAuLieuDeMessageBox, and the function name is appended so the message
            ' shows where the error arose.
            Return GererRetourErreur(ex.Message & vbCrLf & "(Fonction:ModifierDivisionCreance)", False, Not bWithMessage)

        End Try

    End Function

    '''-----------------------------------------------------------------------------
    ''' <summary>
    '''   Récupération du compte D.R.C du montant constaté et du montant de la créance 
    '''   pour une créance forfaitaire lors d'une répartition
    ''' </summary>
    ''' <param name="CreanceId"></param>
    ''' <param name="HoteId"></param>
    ''' <param name="CompteCreance"></param>
    ''' <param name="SoldeCreance"></param>
    ''' <param name="CompteAvance"></param>
    ''' <param name="TypeAvance"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function PreparerRepartitionEncaissELRETRA(ByVal CreanceId As Integer, _
                                                         ByVal HoteId As Integer, _
                                                         ByRef CompteCreance As Integer, _
                                                         ByRef SoldeCreance As Integer, _
                                                         ByRef CompteAvance As Integer, _
                                                         ByRef TypeAvance As Integer) As Boolean

        ' Outputs are filled in this order: the receivable account, then the advance type
        ' referenced by EtabConfig_TypeAvanceRappelEncaiss with its account, then the balance of
        ' the receivable account. True is returned only when all of them were found.
        Dim dsCompte As DataSet
        Dim strRequete As String

        ' init
        PreparerRepartitionEncaissELRETRA = False
        ' TypeAvance is not reset here, so on a False result it still holds the caller's value.
        ' CompteCreance keeps whatever GetCompteCreance returned, and SoldeCreance and
        ' CompteAvance stay 0.
        CompteCreance = 0
        SoldeCreance = 0
        CompteAvance = 0

        ' récupération des comptes créance
        CompteCreance = GetCompteCreance(CreanceId)

        ' When GetCompteCreance gives a value below Constantes.Cte_Un, the method returns False
        ' with no message box.
        If CompteCreance >= Constantes.Cte_Un Then
            dsCompte = New DataSet
            strRequete = "  SELECT ELRETRA_TypeAvance.Compte_Id, ELRETRA_TypeAvance.TypeAvance_Id, ELRETRA_Creance.Periode_Id "
            strRequete &= " FROM ELRETRA_TypeAvance "
            strRequete &= "   INNER JOIN ELRETRA_EtabConfig ON ELRETRA_EtabConfig.EtabConfig_TypeAvanceRappelEncaiss = ELRETRA_TypeAvance.TypeAvance_Id "
            strRequete &= "   INNER JOIN ELRETRA_Creance ON ELRETRA_EtabConfig.Etab_Id = ELRETRA_Creance.Etab_Id "
            strRequete &= " WHERE Creance_Id = " & CreanceId
            If BDD.ExecuteSelect(strRequete, "CompteAvance", dsCompte, False) = False Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                ' No row means the receivable's establishment has no advance type matching
                ' EtabConfig_TypeAvanceRappelEncaiss, which is the configuration the message asks
                ' the user to check.
                If dsCompte.Tables("CompteAvance").Rows.Count = 0 Then
                    msgBox.Show("Veuillez vérifier la configuration droits constatés de votre établissement", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else

                    ' GetSoldeCompte receives the receivable account, the host, Nothing as third
                    ' argument, and the receivable's own Periode_Id from the joined row.
                    SoldeCreance = GetSoldeCompte(CompteCreance, HoteId, Nothing, dsCompte.Tables("CompteAvance").Rows(0)("Periode_Id"))
                    CompteAvance = dsCompte.Tables("CompteAvance").Rows(0)("Compte_Id")
                    TypeAvance = dsCompte.Tables("CompteAvance").Rows(0)("TypeAvance_Id")
                    PreparerRepartitionEncaissELRETRA = True

                End If
            End If
        End If

    End Function

    '''-----------------------------------------------------------------------------
    ''' <summary>
    '''   Fonction de récupération du numéro d'élector + année + trimestre pour une créance facturée
    '''   Cette fonction peut servir d'update de masse pour mettre à jour les libellés 
    '''   déjà existant en base avant la modif incompatible 
    '''   avec les ElectorNo > 99999
    ''' </summary>
    ''' <param name="Periode_Id"></param>
    ''' <param name="Hote_Id"></param>
    ''' <param name="bConnect">
    '''   Pour exécuter un update de masse il faut activer ce paramètre à False
    '''   et rajouer le code BDD.Open() BDD.BeginTransaction() ... avant l'appel de cette fonction
    '''   en BDD.CommitTransaction() BDD.Close() ... après
    ''' </param>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    Public Shared Function RenommerCreances(Optional ByVal Periode_Id As Integer = -1, _
                                            Optional ByVal Hote_Id As Integer = -1, _
                                            Optional ByVal bConnect As Boolean = True _
                                           ) As Boolean

        ' Rewrites Creance_Lib as two-digit year, period number followed by T, and a five-digit
        ' elector number. For example, AnneeCivile_Lib "2023", Periode_Num_Trim 2 and elector
        ' "123" give "23.2T.00123".
        Dim ElectorNoNew As String
        Dim bReturnTrue As Boolean = False
        Dim dsCreances As New DataSet
        Dim strRequete As String

        ' With bConnect True the method opens the connection and a transaction itself. With False,
        ' every statement is called with its False flag, which the bConnect documentation ties to
        ' a connection and transaction opened by the caller.
        If bConnect Then
            If BDD.Open = False Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' Exit Function leaves the Boolean result at its default False.
                Exit Function
            End If
            If BDD.BeginTransaction(False) = False Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Function
            End If
        End If

        strRequete = "  SELECT ELRETRA_Creance.Creance_Id, "
        ' Substring from position 3 for 2 keeps characters three and four of the year label
        ' ("2023" gives "23"). SPLIT_PART takes the third dot-separated part of the current label,
        ' so "23.2T.00123" yields "00123".
        strRequete &= "   Substring(AnneeCivile_Lib From 3 For 2) AS Annee, "
        strRequete &= "   Periode_Num_Trim, "
        strRequete &= "   HoteInfos_Elenoet, "
        strRequete &= "   SPLIT_PART(Creance_Lib, '.', 3) as oldElenoet "
        strRequete &= " FROM ELRETRA_Creance "
        strRequete &= "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = ELRETRA_Creance.Hote_Id "
        strRequete &= "   INNER JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id "
        strRequete &= "   INNER JOIN TSC_Periode ON TSC_Periode.Periode_Id = ELRETRA_Creance.Periode_Id "
        strRequete &= "   INNER JOIN TSC_AnneeCivile ON TSC_Periode.AnneeCivile_Id = TSC_AnneeCivile.AnneeCivile_Id "
        ' WHERE True lets each optional filter below be appended with AND, whether or not the
        ' other filter is present.
        strRequete &= " WHERE True"

        ' Ajout de la clause sur le filtre de la période
        If Periode_Id <> -1 Then
            strRequete &= "   AND ELRETRA_Creance.Periode_Id = " & Periode_Id
        End If

        ' Ajout de la clause sur le filtre de l'hôte
        If Hote_Id <> -1 Then
            strRequete &= "   AND ELRETRA_Creance.Hote_Id = " & Hote_Id
            ' The extra Etab_Id condition applies only when a host is given; in the bulk case
            ' every receivable joined to a host is renamed.
            strRequete &= "   AND ELRETRA_Creance.Etab_Id = TSF_Hote.Etab_Id "
        End If

        If BDD.ExecuteSelect(strRequete, "Creances", dsCreances, False) = False Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else

            For Each drCreance As DataRow In dsCreances.Tables("Creances").Rows

                ' With no host, the number is read back from the existing label, so each label
                ' keeps its elector number and only its layout is rebuilt. For a single host, the
                ' current HoteInfos_Elenoet is used instead. DBNull gives "00000", and PadLeft
                ' pads to five digits without truncating, so "123456" stays six digits.
                If Hote_Id = -1 Then
                    ElectorNoNew = CStr(IIf(IsDBNull(drCreance("oldElenoet")), "00000", drCreance("oldElenoet").ToString.Trim.PadLeft(5, "0"c)))
                Else
                    ElectorNoNew = CStr(IIf(IsDBNull(drCreance("HoteInfos_Elenoet")), "00000", drCreance("HoteInfos_Elenoet").ToString.Trim.PadLeft(5, "0"c)))
                End If

                strRequete = "  UPDATE ELRETRA_Creance "
                strRequete &= " SET Creance_Lib = "
                strRequete &= Convert.ToTxtBDD(drCreance("Annee") & "." & drCreance("Periode_Num_Trim") & "T." & ElectorNoNew)
                strRequete &= " WHERE Creance_Id = " & drCreance("Creance_Id")

                ' A failed update stops the loop and returns False before the commit step below is
                ' reached.
                If Not BDD.ExecuteUpdate(strRequete, False) Then
                    msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Function
                End If

            Next

            ' The commit and close run only after every row was updated, so all renames of one
            ' call are committed together.
            If bConnect Then
                If BDD.CommitTransaction(False) = False Then
                    msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Function
                End If
                If BDD.Close = False Then
                    msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Function
                End If
            End If
            ' True is set only after the loop and, in bConnect mode, after the commit and close
            ' have both succeeded; a failed select shows a message and returns False.
            bReturnTrue = True

        End If

        Return bReturnTrue

    End Function

    '''-----------------------------------------------------------------------------
    ''' <summary>
    '''   Transfère un montant d'un compte D.R.C vers un autre pour une créance,
    '''   en passant éventuellement par le compte de virement interne
    ''' </summary>
    ''' <param name="Journal_Piece">Numéro de pièce, attribué si égal à 0</param>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    Public Shared Function TransfertEntreComptesELRETRA(ByRef Journal_Piece As Integer, _
                                                    ByVal Creance_Id As Integer, _
                                                    ByVal Hote_Id As Integer, _
                                                    ByVal Hote_Mode As Integer, _
                                                    ByVal CompteDebit As Integer, _
                                                    ByVal Montant As Integer, _
                                                    ByVal CompteCredit As Integer, _
                                                    ByVal Acte As Acte, _
                                                    ByVal UseVirementInterne As Boolean, _
                                                    Optional ByVal SourceDebit As Integer = 0, _
                                                    Optional ByVal SourceCredit As Integer = 0, _
                                                    Optional ByVal TypeAvanceDebit As Integer = 0, _
                                                    Optional ByVal TypeAvanceCredit As Integer = 0) As Boolean

        ' A zero amount writes nothing and counts as success, so callers can pass computed amounts
        ' without testing them first. Negative amounts are refused, since the direction is set by
        ' CompteDebit and CompteCredit.
        If Montant = 0 Then
            Return True
        End If

        If Montant < 0 Then
            msgBox.Show("Erreur de montant négatif dans le transfert entre comptes ELRETRA", "Erreur", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        Dim dateJournal As Date
        Dim dsPiece As New DataSet
        Dim Journal_Id As Integer = 0
        Dim bReturnTrue As Boolean = False

        ' Attribution d'un numéro de pièce si besoin
        If Journal_Piece = 0 Then
            If BDD.ExecuteStoredProcedure("SELECT NextValeur('Journal_Piece')", dsPiece, False) = False Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return bReturnTrue
            End If
            Journal_Piece = dsPiece.Tables(0).Rows(0).Item(0)
        End If

        ' All lines of one transfer share this timestamp.
        dateJournal = Now

        ' Débit du compte source
        Journal_Id = Journal.InsertDebitJournal(Hote_Id, Journal_Piece, Montant, Hote_Mode, Acte, "", dateJournal, CompteDebit, 31683, 0)
        If Journal_Id >= 1 AndAlso InsertJournalCreance(Journal_Id, Creance_Id, SourceDebit, TypeAvanceDebit) >= 1 Then

            ' Passage par le compte de virement interne
            If UseVirementInterne Then
                ' The internal transfer leg posts a credit and then a debit of the same amount
                ' with account argument 0, and these middle links carry no source or advance type.
                ' With UseVirementInterne, a transfer of 5000 writes four lines (debit CompteDebit
                ' 5000, credit 5000, debit 5000, credit CompteCredit 5000), and each pair
                ' balances.
                Journal_Id = Journal.InsertCreditJournal(Hote_Id, Journal_Piece, Montant, Hote_Mode, Acte, "", dateJournal, 0, 31683, 0)
                If Journal_Id < 1 Then
                    ' Returning False and returning bReturnTrue are equivalent here, since
                    ' bReturnTrue is still False. Lines already written by this method are not
                    ' removed by it.
                    Return False
                End If
                If InsertJournalCreance(Journal_Id, Creance_Id, 0, 0) < 1 Then
                    Return bReturnTrue
                End If

                Journal_Id = Journal.InsertDebitJournal(Hote_Id, Journal_Piece, Montant, Hote_Mode, Acte, "", dateJournal, 0, 31683, 0)
                If Journal_Id < 1 Then
                    Return False
                End If
                If InsertJournalCreance(Journal_Id, Creance_Id, 0, 0) < 1 Then
                    Return bReturnTrue
                End If
            End If

            ' Crédit du compte destination
            Journal_Id = Journal.InsertCreditJournal(Hote_Id, Journal_Piece, Montant, Hote_Mode, Acte, "", dateJournal, CompteCredit, 31683, 0)
            If Journal_Id < 1 Then
                Return False
            End If
            ' Success requires the final link to be created. If the first debit or its link fails,
            ' everything else is skipped and False is returned.
            If InsertJournalCreance(Journal_Id, Creance_Id, SourceCredit, TypeAvanceCredit) >= 1 Then
                bReturnTrue = True
            End If
        End If

        Return bReturnTrue

    End Function

    '''-----------------------------------------------------------------------------
    ''' <summary>
    '''   Insère les plafonds d'un barème pour une période
    ''' </summary>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    Public Shared Function InsererBaremePeriode(ByVal Bareme_Id As Integer, _
                                                ByVal Periode_Id As Integer, _
                                                ByVal Plafond1Enfant As Integer, _
                                                ByVal Plafond2Enfants As Integer, _
                                                ByVal Plafond3Enfants As Integer, _
                                                ByVal Plafond4Enfants As Integer, _
                                                ByVal Plafond5Enfants As Integer, _
                                                ByVal PlafondEnfantSupplementaire As Integer, _
                                                Optional ByVal bThrowExceptionAuLieuDeMessageBox As Boolean = True) As Boolean

        ' The six ceilings are written as given into one new ELRETRA_BaremePeriode row for the
        ' pair Bareme_Id and Periode_Id; the method neither looks for nor replaces an existing
        ' row.
        Dim strRequete As String = " INSERT INTO ELRETRA_BaremePeriode ("
        strRequete &= "  Bareme_Id, "
        strRequete &= "  Periode_Id, "
        strRequete &= "  Bareme_Plafond_1_Enfant, "
        strRequete &= "  Bareme_Plafond_2_Enfants, "
        strRequete &= "  Bareme_Plafond_3_Enfants, "
        strRequete &= "  Bareme_Plafond_4_Enfants, "
        strRequete &= "  Bareme_Plafond_5_Enfants, "
        strRequete &= "  Bareme_Plafond_Enfant_Supplementaire "
        strRequete &= " ) VALUES ("
        strRequete &= Bareme_Id & ", "
        strRequete &= Periode_Id & ", "
        strRequete &= Plafond1Enfant & ","
        strRequete &= Plafond2Enfants & ","
        strRequete &= Plafond3Enfants & ","
        strRequete &= Plafond4Enfants & ","
        strRequete &= Plafond5Enfants & ","
        strRequete &= PlafondEnfantSupplementaire & ")"

        If BDD.ExecuteInsert(strRequete, False) = False Then
            ' bThrowExceptionAuLieuDeMessageBox defaults to True and is handed to
            ' GererRetourErreur, whose result becomes the method's return value.
            Return GererRetourErreur(BDD.ErrorMessage, False, bThrowExceptionAuLieuDeMessageBox)
        End If

        Return True

    End Function

End Class
