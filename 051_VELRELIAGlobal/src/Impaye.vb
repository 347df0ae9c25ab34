''' <summary>
''' Shared functions for TSC_Impaye records. AjouterImpaye and RepresenterImpaye each run their
''' writes in one transaction. AcquitterImpaye and AnnulerImpaye open nothing themselves.
''' </summary>
Public Class Impaye

    '*******************************************************************************
    'But :              AcquitterImpaye
    '
    'Paramètres :       -> Impaye_Id
    'Retour :           <- Boolean
    '*******************************************************************************
    Public Shared Function AcquitterImpaye(ByVal Impaye_Id As Integer) As Boolean

        ' Filling Impaye_Acquitte with the current date marks the record settled. AjouterImpaye
        ' inserts it as Null. This function neither opens nor closes the base; RepresenterImpaye
        ' calls it after BeginTransaction.
        If Not BDD.ExecuteDelete( _
            "UPDATE TSC_Impaye " & _
            "SET Impaye_Acquitte = " & Conversion.Convert.ToDateBDD(Now()) & " " & _
            "WHERE Impaye_Id = " & Impaye_Id _
        ) Then
            Throw New Exception("Erreur dans AcquitterImpaye : " & BDD.ErrorMessage)
        End If

        ' False is never returned. A failure surfaces as the exception above.
        Return True

    End Function
    '*******************************************************************************
    'But :              AjouterImpaye
    '
    'Paramètres :       -> Journal_Piece
    '                   -> TypeEncaissement :
    '                           TypeEncaiss.ELRETRA             : l'impayé concerne un encaiss pour credit
    '                           TypeEncaiss.Particulier     : l'impayé concerne un encaissement de particulier
    'Retour :           <- impaye_id

    'Remarques :        
    '   Etape 1 : ajout d'un enreg dans la table TSC_Impaye
    '   Etape 2 : ajout d'un enreg dans la table TSC_JournalCreance pour chaque M1 (ELRETRA)
    '             ajout des écritures de remboursement de montant total sur chaque compte
    '             ajout d'un évènement sur la fiche des cocontractants
    '*******************************************************************************
    Public Shared Function AjouterImpaye(ByVal iJournal_Piece As Integer, ByVal TypeEncaissement As Journal.TypeEncaiss) As Integer

        ' The catch rolls back only once this is set.
        Dim TransactionEnCours As Boolean = False
        Dim dsResult As New DataSet
        Dim iImpayeId As Integer = -1
        Dim sSQL As String

        Try
            '-- Ouverture de la base --
            If Not BDD.Open Then
                Throw New Exception(BDD.ErrorMessage)
            End If
            '-- Début de la transaction --
            If Not BDD.BeginTransaction(False) Then
                Throw New Exception(BDD.ErrorMessage)
            End If
            TransactionEnCours = True

            '-- Recherche de l'Id unique --
            If Not BDD.ExecuteStoredProcedure("SELECT NextId('TSC_Impaye')", dsResult, False) Then
                Throw New Exception(BDD.ErrorMessage)
            End If
            ' The id is reserved before the insert and is the value returned on success.
            iImpayeId = dsResult.Tables(0).Rows(0).Item(0)

            '-- Constitution de la requete d'insert dans la table TSC_Impaye --
            Dim dDateImpaye As Date = Now
            sSQL = " INSERT INTO TSC_Impaye "
            sSQL = sSQL & " (Impaye_Id, Journal_Piece, Impaye_Date_Heure, Impaye_Acquitte)"
            sSQL = sSQL & " VALUES ("
            sSQL = sSQL & iImpayeId & ", "
            sSQL = sSQL & iJournal_Piece & ", "
            sSQL = sSQL & Conversion.Convert.ToDateBDD(dDateImpaye.ToString) & ", "
            ' Null means still unpaid. AcquitterImpaye fills it in.
            sSQL = sSQL & "Null "
            sSQL = sSQL & ")"

            '-- Execution du Insert dans la table TSC_Impaye --
            If Not BDD.ExecuteInsert(sSQL, False) Then
                Throw New Exception("Erreur dans AjouterImpaye : " & BDD.ErrorMessage)
            End If

            '-- Récupération des infos pour le crédit effectué à l'adhérent --
            Dim dsCreditHote As DataSet = getHotesEtComptesCredites(iJournal_Piece, TypeEncaissement)
            Dim sLibelle As String = "Passage en impayé de la pièce n°" & iJournal_Piece

            '-- Ajout des écritures de remboursement de montant total sur chaque compte --
            For Each rwligne As DataRow In dsCreditHote.Tables("HotesEtComptesCredites").Rows

                '-- Récupération des pièces --
                Dim dsPieces As New DataSet
                ' Each credited row gets its own new piece number. Its debit and its credit both
                ' use that number.
                If Not BDD.ExecuteStoredProcedure("SELECT NextValeur('Journal_Piece')", dsPieces, False) Then
                    Throw New Exception(BDD.ErrorMessage)
                End If
                Dim iNewPiece As Integer = dsPieces.Tables(0).Rows(0).Item(0)
                Dim iResultat As Integer = -1

                '-- Si le crédit concerne une creance, il faut d'abord enregistrer TropPercuM6 ou ResteDu --
                Dim ConfigIdTropPercu As Integer = -1
                ' For ELRETRA rows Compte_Id is always -99 (see the ELRETRA query), so the last argument
                ' here is the type from GetConfigTropPercu instead of an account. The Particulier
                ' branch passes the real Compte_Id.
                If TypeEncaissement = Journal.TypeEncaiss.ELRETRA Then
                    Dim iType As Integer = -99
                    If Not ELRETRA.GetConfigTropPercu(CType(rwligne.Item("Creance_Id"), Integer), ConfigIdTropPercu, iType) Then
                        Throw New Exception("Erreur dans GetConfigTropPercu")
                    End If

                    iResultat = Journal.InsertDebitJournal(CInt(rwligne.Item("Hote_Id")), iNewPiece, _
                                                        CInt(rwligne.Item("Mnt_Credit")), _
                                                        rwligne.Item("Hote_Mode"), _
                                                        Acte.Remboursement, _
                                                        sLibelle, _
                                                        dDateImpaye, iType)
                Else
                    iResultat = Journal.InsertDebitJournal(CInt(rwligne.Item("Hote_Id")), iNewPiece, _
                                                        CInt(rwligne.Item("Mnt_Credit")), _
                                                        rwligne.Item("Hote_Mode"), _
                                                        Acte.Remboursement, _
                                                        sLibelle, _
                                                        dDateImpaye, _
                                                        CInt(rwligne.Item("Compte_Id")))
                End If

                ' The insert returns the new Journal_Id. Below 1 means failure. The id is needed
                ' to link the creance line.
                If iResultat < 1 Then
                    Throw New Exception(BDD.ErrorMessage)
                End If
                If TypeEncaissement = Journal.TypeEncaiss.ELRETRA Then
                    ' The debit line is linked to the creance with the trop-perçu config. The
                    ' credit line further down is linked with 0.
                    If ELRETRA.InsertJournalCreance(iResultat, CInt(rwligne.Item("Creance_Id")), 0, ConfigIdTropPercu) < 1 Then
                        Throw New Exception(BDD.ErrorMessage)
                    End If
                End If

                ' The credit uses the same piece, host and amount as the debit just posted.
                iResultat = Journal.InsertCreditJournal(CInt(rwligne.Item("Hote_Id")), iNewPiece, _
                                                        CInt(rwligne.Item("Mnt_Credit")), _
                                                        rwligne.Item("Hote_Mode"), _
                                                        Acte.Remboursement, _
                                                        sLibelle, _
                                                        dDateImpaye, -3)
                If iResultat < 1 Then
                    Throw New Exception(BDD.ErrorMessage)
                End If
                If TypeEncaissement = Journal.TypeEncaiss.ELRETRA Then

                    If ELRETRA.InsertJournalCreance(iResultat, CInt(rwligne.Item("Creance_Id")), 0, 0) < 1 Then
                        Throw New Exception(BDD.ErrorMessage)
                    End If
                    '-- Si TypeEncaissement vaut ELRETRA --
                    '   On réactualise la liste des M4 pour la creance
                    If Not ELRETRA.ReequilibrerCreance(CInt(rwligne.Item("Creance_Id"))) Then
                        Throw New Exception("Erreur dans la fonction ReequilibrerCreance")
                    End If

                End If

                ' This runs once per credited row, so a host with several rows gets several
                ' events.
                Evenement.SetEvenFiche(CLng(rwligne.Item("Hote_Id")), Acte.Remboursement, sLibelle)

            Next

            '-- validation des écritures --
            If Not BDD.CommitTransaction(False) Then
                Throw New Exception(BDD.ErrorMessage)
            End If
            ' This is cleared before Close, so a Close failure after the commit never triggers a
            ' rollback.
            TransactionEnCours = False

            '-- Fermeture de la base --
            If Not BDD.Close Then
                Throw New Exception(BDD.ErrorMessage)
            End If

        Catch ex As Exception
            ' If Open or BeginTransaction failed, nothing is rolled back or closed here. If the
            ' rollback or the close fails, the original exception is still the one rethrown.
            If TransactionEnCours Then
                If Not BDD.RollbackTransaction(False) Then
                    Throw ex
                End If
                If Not BDD.Close Then
                    Throw ex
                End If
            End If
            Throw ex
        End Try

        ' This is reached only after the commit, so -1 is never returned.
        Return iImpayeId

    End Function
    '*******************************************************************************
    'But :              AnnulerImpaye
    '
    'Paramètres :       -> Impaye_Id
    'Retour :           <- Boolean
    '*******************************************************************************
    Public Shared Function AnnulerImpaye(ByVal Impaye_Id As Integer) As Boolean

        ' Only the TSC_Impaye row is removed. The reversing entries and events written by
        ' AjouterImpaye are not touched here.
        If Not BDD.ExecuteDelete( _
            "DELETE FROM TSC_Impaye " & _
            "WHERE Impaye_Id = " & Impaye_Id _
        ) Then
            Throw New Exception("Erreur dans AnnulerImpaye : " & BDD.ErrorMessage)
        End If

        Return True

    End Function
    '*******************************************************************************
    'But :              RepresenterImpaye
    '
    'Paramètres :       -> Impaye_Id
    '                   -> Journal_Piece
    '                   -> TypeEncaissement :
    '                           TypeEncaiss.ELRETRA             : l'impayé concerne un encaiss pour credit
    '                           TypeEncaiss.Particulier     : l'impayé concerne un encaissement de particulier
    'Retour :           <- Boolean
    '*******************************************************************************
    Public Shared Function RepresenterImpaye(ByVal Impaye_Id As Integer, ByVal iJournal_Piece As Integer, ByVal TypeEncaissement As Journal.TypeEncaiss) As Boolean

        Dim TransactionEnCours As Boolean = False
        Dim sSQL As String

        Try
            '-- Ouverture de la base --
            If Not BDD.Open Then
                Throw New Exception(BDD.ErrorMessage)
            End If
            '-- Début de la transaction --
            If Not BDD.BeginTransaction(False) Then
                Throw New Exception(BDD.ErrorMessage)
            End If
            TransactionEnCours = True

            '-- Acquittement de l'impayé --
            AcquitterImpaye(Impaye_Id)

            '-- Récupération du compte débité et du montant --
            Dim dDateSortieRepresentation As Date = Now
            Dim dsResult As New DataSet
            ' récupération des infos de la pièce
            sSQL = "  SELECT TSC_Journal.Compte_Id," & _
                            " JournalEncaiss_Etab_Payeur," & _
                            " JournalEncaiss_Lieu_Compens," & _
                            " JournalEncaiss_Num_Chq," & _
                            " JournalEncaiss_Tireur," & _
                            " Journal_Detail," & _
                            " MIN(TSC_Journal.Hote_Id) AS Hote_Id," & _
                            " SUM(Journal_Mnt_Debit) AS Mnt_Debit "
            sSQL = sSQL & " FROM TSC_JournalEncaiss "
            sSQL = sSQL & "   INNER JOIN TSC_Journal USING (Journal_Id) "
            sSQL = sSQL & " WHERE Journal_Piece = " & iJournal_Piece
            sSQL = sSQL & " GROUP BY TSC_Journal.Compte_Id," & _
                                " JournalEncaiss_Etab_Payeur," & _
                                " JournalEncaiss_Lieu_Compens," & _
                                " JournalEncaiss_Num_Chq," & _
                                " JournalEncaiss_Tireur," & _
                                " Journal_Detail "
            If Not BDD.ExecuteSelect(sSQL, "InfosDebit", dsResult, False) Then
                Throw New Exception("Erreur dans RepresenterImpaye : " & BDD.ErrorMessage)
            End If

            ' récupération de la ligne
            Dim rowDebit As DataRow = dsResult.Tables("InfosDebit").Rows(0)

            ' constitution de l'objet DetailEncaiss
            Dim detailEnc As New Journal.DetailEncaiss
            detailEnc.Etab_Payeur = rowDebit.Item("JournalEncaiss_Etab_Payeur")
            detailEnc.Lieu_Compens = rowDebit.Item("JournalEncaiss_Lieu_Compens")
            detailEnc.Num_Cheque = rowDebit.Item("JournalEncaiss_Num_Chq")
            detailEnc.Nom_Tireur = rowDebit.Item("JournalEncaiss_Tireur")
            detailEnc.Detail_Vente = rowDebit.Item("Journal_Detail")
            detailEnc.Date_Heure = dDateSortieRepresentation
            'libellé de l'opération
            detailEnc.Detail_Vente = "Représentation d'impayé (pièce n°" & iJournal_Piece & ")"

            '-- Récupération des infos pour le crédit effectué à l'adhérent --
            Dim dsCreditHote As DataSet = getHotesEtComptesCredites(iJournal_Piece, TypeEncaissement)

            ' Détermination du mode de partage
            Dim bExisteCreditAutreHote As Boolean = False
            ' The first row's host is the reference. Any row with another host switches to the
            ' shared insert below.
            Dim MonHote As Integer = dsCreditHote.Tables("HotesEtComptesCredites").Rows(0).Item("Hote_Id")
            ' Recherche pour tous les credites de l'hote de la premiere ligne
            ' si un autre hote est trouvé
            For Each rwligne As DataRow In dsCreditHote.Tables("HotesEtComptesCredites").Rows
                If rwligne.Item("Hote_Id") <> MonHote Then
                    bExisteCreditAutreHote = True
                End If
            Next

            ' déclaration des etructures pour lignes credit
            Dim CreditArray As New ArrayList
            Dim CreditArrayForParts As New ArrayList
            Dim Found As Boolean = False
            Dim CreditParts As Item
            Dim I As Integer

            For Each rwligne As DataRow In dsCreditHote.Tables("HotesEtComptesCredites").Rows
                ' alimentation de la ligne credit
                Dim DetailCredit As New Journal.DetailCredit
                DetailCredit.Compte_Credit_Id = rwligne.Item("Compte_Id")
                DetailCredit.Mnt_Credit = rwligne.Item("Mnt_Credit")
                DetailCredit.Hote_Id = rwligne.Item("Hote_Id")
                If TypeEncaissement = Journal.TypeEncaiss.ELRETRA Then
                    DetailCredit.Creance_Id = rwligne.Item("Creance_Id")
                Else ' non ELRETRA
                    ' Outside ELRETRA, the account balance is read before the new receipt is posted.
                    DetailCredit.Solde_Avant = Journal.GetSoldeCompte(rwligne.Item("Compte_Id"), rwligne.Item("Hote_Id"))
                End If

                ' ajout de la ligne credit au tableau
                CreditArray.Add(DetailCredit)

                ' Mode de partage de la ligne credit courante 
                ' determination avec le 1er credit
                If bExisteCreditAutreHote Then

                    ' init recherche
                    Found = False

                    ' recherche existance ligne credit pour l'hote courant
                    For I = 0 To CreditArrayForParts.Count - 1
                        CreditParts = CType(CreditArrayForParts(I), Item)
                        If CreditParts.Code = rwligne.Item("Hote_Id") Then
                            ' hote courant trouvé, j'ajoute le montant à l'existant
                            CreditParts.Libelle = CType(CreditParts.Libelle, Integer) + DetailCredit.Mnt_Credit
                            Found = True
                            Exit For
                        End If
                    Next

                    ' Si ce n'est pas le meme hote, j'ajoute une nouvelle ligne credit
                    If Not Found Then
                        CreditParts = New Item
                        CreditParts.Code = rwligne.Item("Hote_Id")
                        CreditParts.Libelle = DetailCredit.Mnt_Credit
                        CreditArrayForParts.Add(CreditParts)
                    End If

                End If

            Next

            ' insertion de l'encaissement
            If bExisteCreditAutreHote Then
                If Not Journal.InsertEncaissPartage(CreditArray, detailEnc, rowDebit.Item("Compte_Id"), _
                        CreditArrayForParts, TypeEncaissement, rowDebit.Item("Hote_Id"), -1, -1, False) Then
                    Throw New Exception("Erreur dans RepresenterImpaye : InsertEncaissPartage a renvoyé False")
                End If
            Else
                If Not Journal.InsertEncaiss(CreditArray, detailEnc, _
                        CInt(rowDebit.Item("Compte_Id")), CInt(rowDebit.Item("Mnt_Debit")), _
                        TypeEncaissement, CInt(rowDebit.Item("Hote_Id")), -1, -1, -1, False) Then
                    Throw New Exception("Erreur dans RepresenterImpaye : InsertEncaiss a renvoyé False")
                End If
            End If

            '-- validation des écritures --
            If Not BDD.CommitTransaction(False) Then
                Throw New Exception(BDD.ErrorMessage)
            End If
            TransactionEnCours = False

            '-- Fermeture de la base --
            If Not BDD.Close Then
                Throw New Exception(BDD.ErrorMessage)
            End If

        Catch ex As Exception
            If TransactionEnCours Then
                If Not BDD.RollbackTransaction(False) Then
                    Throw ex
                End If
                If Not BDD.Close Then
                    Throw ex
                End If
            End If
            Throw ex
        End Try

        Return True

    End Function
    '*******************************************************************************
    'But :              Récupère les infos sur l'hote et sur le compte à créditer
    '
    'Paramètres :       -> iJournal_Piece
    '                   -> TypeEncaissement :
    '                           TypeEncaiss.ELRETRA             : l'impayé concerne un encaiss pour credit
    '                           TypeEncaiss.Particulier     : l'impayé concerne un encaissement de particulier
    'Retour :           <- DataSet :
    '                       --> Table HotesEtComptesCredites
    '                           Etab_Id        : Id de l'établissement
    '                           Hote_Id        : Id de l'hote qui a créditer le compte
    '                           Hote_Mode
    '                           Compte_Id      : Id du compte qui a été crédité
    '                           Creance_Id     : Si TypeEncaissement = ELRETRA alors affecté
    '                           Mnt_Credit     : montant du crédit
    '*******************************************************************************
    Private Shared Function getHotesEtComptesCredites(ByVal iJournal_Piece As Integer, ByVal TypeEncaissement As Journal.TypeEncaiss) As DataSet

        ' This function opens nothing. It relies on the caller's open base.
        Dim dsResult As New DataSet
        Dim sSQL As String

        If TypeEncaissement = Journal.TypeEncaiss.ELRETRA Then

            ' ELRETRA rows are grouped per host and creance, not per account. The constant -99 stands
            ' in for Compte_Id in every row. Only lines whose Compte_Cpt_Affect starts with 4 are
            ' kept, in both branches.
            sSQL = " SELECT TSF_Hote.Etab_Id, TSC_Journal.Hote_Id, TSF_Hote.Hote_Mode, " & -99 & " AS Compte_Id, TSC_JournalCreance.Creance_Id, SUM(Journal_Mnt_Credit) AS Mnt_Credit "
            sSQL = sSQL & " FROM TSC_Journal "
            sSQL = sSQL & "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = TSC_Journal.Hote_Id "
            sSQL = sSQL & "   INNER JOIN TSC_Compte ON TSC_Compte.Compte_Id = TSC_Journal.Compte_Id "
            sSQL = sSQL & "   INNER JOIN TSC_JournalCreance ON TSC_JournalCreance.Journal_Id = TSC_Journal.Journal_Id "
            sSQL = sSQL & " WHERE Journal_Piece = " & iJournal_Piece
            sSQL = sSQL & "   AND Compte_Cpt_Affect LIKE '4%' "
            sSQL = sSQL & " GROUP BY TSF_Hote.Etab_Id, TSC_Journal.Hote_Id, TSF_Hote.Hote_Mode, TSC_JournalCreance.Creance_Id "

        Else

            sSQL = " SELECT TSF_Hote.Etab_Id, TSC_Journal.Hote_Id, TSF_Hote.Hote_Mode, TSC_Journal.Compte_Id, Null AS Creance_Id, SUM(Journal_Mnt_Credit) AS Mnt_Credit "
            sSQL = sSQL & " FROM TSC_Journal "
            sSQL = sSQL & "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = TSC_Journal.Hote_Id "
            sSQL = sSQL & "   INNER JOIN TSC_Compte ON TSC_Compte.Compte_Id = TSC_Journal.Compte_Id "
            sSQL = sSQL & " WHERE Journal_Piece = " & iJournal_Piece
            sSQL = sSQL & "   AND Compte_Cpt_Affect LIKE '4%' "
            sSQL = sSQL & " GROUP BY TSF_Hote.Etab_Id, TSC_Journal.Hote_Id, TSF_Hote.Hote_Mode, TSC_Journal.Compte_Id "

        End If

        If Not BDD.ExecuteSelect(sSQL, "HotesEtComptesCredites", dsResult, False) Then
            Throw New Exception("Erreur dans RepresenterImpaye : " & BDD.ErrorMessage)
        End If

        ' An empty table makes AjouterImpaye post no entries while still keeping its TSC_Impaye
        ' row. It makes RepresenterImpaye throw on Rows(0).
        Return (dsResult)

    End Function

End Class
