' Applies, changes or cancels a fixed-amount aid on a creance, then brings the creance's figures
' back in line. It also looks up aid motif ids, picks the next attribution number and inserts aid
' configuration rows. The short AppliquerSubventionMontant overload reads the period settings for
' the aid and passes them to the full overload. The full overload reads the existing attributions
' numbered above 4 and keeps one row per number. It then creates, updates, deletes or reverses
' that row and finally either recalculates the creance or moves money between accounts and
' rebalances it. The insert helpers get a new id from GetNextIdTable first and send failures to
' GererRetourErreur.
Imports System.Math
Imports VELRELIA.Data
Imports VELRELIA.Data.Donnees
Imports VELRELIA.Global.Traitement

Imports VELRELIA.Utils
Imports VELRELIA.Utils.Utils

Partial Public Class ELRETRA


  ''' <summary>
  ''' Reads the period settings of the aid to get the separate-payment and before-RP flags, then
  ''' calls the full overload with bCreanceATaux set to True and local output variables. The caller
  ''' only sees the overall success.
  ''' </summary>
  Public Shared Function AppliquerSubventionMontant(ByVal Creance_Id As Integer, _
                                                    ByVal Hote_Id As Integer, _
                                                    ByVal Periode_Id As Integer, _
                                                    ByVal Subvention_Id As Integer, _
                                                    ByVal SubventionMotif_Id As Integer, _
                                                    ByVal MntSubvention As Integer, _
                                                    ByVal sEleNom As String, _
                                                    ByVal sElePre As String) As Boolean

    ' These defaults are used unchanged when Subvention_Id is not positive, since no period query
    ' is run then.
    Dim PaiementSepare As Boolean = False
    Dim AvantRP As Boolean = True
    If Subvention_Id > 0 Then
      Dim dataSetSubvention As DataSet = New DataSet
      Dim sSql As String = "  SELECT ELRETRA_SubventionPeriode.Subvention_Id, SubventionPeriode_Paiement_Separe, SubventionPeriode_Avant_RP "
      sSql &= " FROM ELRETRA_SubventionPeriode "
      sSql &= "   INNER JOIN ELRETRA_Subvention ON ELRETRA_Subvention.Subvention_Id = ELRETRA_SubventionPeriode.Subvention_Id "
      sSql &= " WHERE ELRETRA_SubventionPeriode.Subvention_Id = " & Subvention_Id
      sSql &= "   AND Periode_Id = " & Periode_Id
      ' A query failure and a missing period row both show a message and return False before
      ' anything is written.
      If Not BDD.ExecuteSelect(sSql, "SubventionPeriode", dataSetSubvention, False) Then
        msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Return False
      ElseIf dataSetSubvention.Tables("SubventionPeriode").Rows.Count > 0 Then
        ' Only the first row is read. The query is already filtered on both the aid and the
        ' period.
        PaiementSepare = CBool(dataSetSubvention.Tables("SubventionPeriode").Rows(0).Item("SubventionPeriode_Paiement_Separe"))
        AvantRP = CBool(dataSetSubvention.Tables("SubventionPeriode").Rows(0).Item("SubventionPeriode_Avant_RP"))
      Else
        msgBox.Show("L'aide n'étant pas configurée pour la période demandée, son attribution est annulée", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Return False
      End If
    End If

    ' True makes the full overload take the RecalculerCreance path instead of the account-transfer
    ' path.
    Dim bCreanceATaux As Boolean = True

    ' Starting empty means the record added by the full overload needs no leading separator. The
    ' string is discarded after the call.
    Dim strParam As String = ""
    Dim bSubventionModifiee As Boolean = False
    Dim bSubventionAnnulee As Boolean = False
    Dim bCreanceModifiee As Boolean = False
    Dim Subvention_Appliquee As Boolean = False
    Dim nbExemplairesSubvention As Integer = 0
    Return AppliquerSubventionMontant(Creance_Id, Hote_Id, Periode_Id, Subvention_Id, SubventionMotif_Id, PaiementSepare, AvantRP, MntSubvention, sEleNom, sElePre, bCreanceATaux, strParam, bSubventionModifiee, bSubventionAnnulee, bCreanceModifiee, Subvention_Appliquee, nbExemplairesSubvention)

  End Function

  ''' <summary>
  ''' Applique une aide à montant
  ''' ELRETRADonnees.GetCreances() pour récupération de la variable strParam
  ''' CommandELRETRA.AppliquerSubvention() pour traitement post aide (création ou suppression d'attribution à taux)
  ''' </summary>
  Public Shared Function AppliquerSubventionMontant(ByVal Creance_Id As Integer, _
                                                    ByVal Hote_Id As Integer, _
                                                    ByVal Periode_Id As Integer, _
                                                    ByVal Subvention_Id As Integer, _
                                                    ByVal SubventionMotif_Id As Integer, _
                                                    ByVal PaiementSepare As Boolean, _
                                                    ByVal AvantRP As Boolean, _
                                                    ByVal MntSubvention As Integer, _
                                                    ByVal sEleNom As String, _
                                                    ByVal sElePre As String, _
                                                    ByVal bCreanceATaux As Boolean, _
                                                    ByRef strParam As String, _
                                                    ByRef bSubventionModifiee As Boolean, _
                                                    ByRef bSubventionAnnulee As Boolean, _
                                                    ByRef bCreanceModifiee As Boolean, _
                                                    ByRef Subvention_Appliquee As Boolean, _
                                                    ByRef NbExemplairesSubvention As Integer) As Boolean

    ' The four flags are reset so a caller reusing its variables gets no stale values. strParam is
    ' not reset, because records are appended to it.
    bSubventionModifiee = False
    bSubventionAnnulee = False
    bCreanceModifiee = False
    Subvention_Appliquee = False

    Dim dataRowAttributionSubvention As DataRow
    Dim dataSetAttributionSubvention As DataSet
    Dim idx As Integer
    Dim MntSubventionLibre As Integer = 0
    Dim SubventionAttrib_Num As Integer
    Dim sSql As String = String.Empty
    ' On mémorise les aides à montant existantes
    dataSetAttributionSubvention = New DataSet
    ' Les récupéres dans l'ordre de priorité suivi par le traitement
    SubventionAttrib_Num = -1

    ' 5 is the lowest fixed-amount attribution number. The query below only reads numbers above 4,
    ' and GetNextSubventionAttribNum never returns less than 5 on success.
    Dim NumAideLibe As Integer = 5


    sSql = "  SELECT ELRETRA_SubventionAttrib.*, SubventionMotif_Lib "
    sSql &= " FROM ELRETRA_SubventionAttrib "
    sSql &= "   INNER JOIN ELRETRA_SubventionMotif ON ELRETRA_SubventionMotif.SubventionMotif_Id = ELRETRA_SubventionAttrib.SubventionMotif_Id "
    sSql &= " WHERE Creance_Id = " & Creance_Id
    sSql &= "   AND SubventionAttrib_Num > 4 "
    sSql &= "   AND Subvention_Id = " & Subvention_Id
    ' Within one number, rows with a constat sort before rows without one, and larger amounts sort
    ' first. The loop below keeps only the first row of each number, so this order decides which
    ' row survives.
    sSql &= " ORDER BY SubventionAttrib_Num, SubventionAttrib_Constat DESC, SubventionAttrib_Mnt DESC "
    If Not BDD.ExecuteSelect(sSql, "Aide", dataSetAttributionSubvention, False) Then
      msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
      Return False
    Else
      SubventionAttrib_Num = -1
      ' Reconstitution de la liste des attributions à un exemplaire

      For idx = dataSetAttributionSubvention.Tables("Aide").Rows.Count - 1 To 0 Step -1
        dataRowAttributionSubvention = dataSetAttributionSubvention.Tables("Aide").Rows(idx)
        If idx = 0 Then
          SubventionAttrib_Num = -1
        Else
          SubventionAttrib_Num = CType(dataSetAttributionSubvention.Tables("Aide").Rows(idx - 1)("SubventionAttrib_Num"), Integer)
        End If

        ' Si c'est la 2ème occurrence de la même aide
        If SubventionAttrib_Num = dataRowAttributionSubvention.Item("SubventionAttrib_Num") OrElse _
            dataRowAttributionSubvention("SubventionAttrib_Mnt") < 0 Then
          ' Suppression de la ligne
          dataSetAttributionSubvention.Tables("Aide").Rows.RemoveAt(idx)

        End If
      Next idx

      ' Counts the attributions left after duplicates and negative rows are removed, and hands
      ' that count back to the caller.
      NbExemplairesSubvention = dataSetAttributionSubvention.Tables("Aide").Rows.Count
      ' 0 means the aid has no fixed-amount attribution yet and 1 means one exists. More than one
      ' means several distinct numbers remain for the same aid, which is reported as an error.
      Select Case dataSetAttributionSubvention.Tables("Aide").Rows.Count
        Case 0

          ' Records are joined with "¤". Each record reads
          ' creance;aid;amount;motif;before-RP;separate-payment, with T/F for the flags. For a new
          ' aid it holds amount 0, motif -1 and F;F as the previous state.
          If strParam.Length > 0 Then
            strParam &= "¤"
          End If
          strParam &= Creance_Id & ";" & Subvention_Id & ";0;-1;F;F"

          ' Créer une ligne aide à montant
          If MntSubvention > 0 Then
            ' The numbering covers every attribution of the creance, not just this aid. A result
            ' below 5 can only be the -1 returned on a query failure.
            NumAideLibe = GetNextSubventionAttribNum(Creance_Id)
            If NumAideLibe < 5 Then
              msgBox.Show("Erreur de récupération du prochain numéro d'aide à montant de la créance de " & sEleNom & " " & sElePre, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
              GoTo gError
            ElseIf CreationSubventionAttrib(Creance_Id, Subvention_Id, SubventionMotif_Id, MntSubvention, MntSubventionLibre, PaiementSepare, AvantRP, NumAideLibe) = -1 Then
              GoTo gError
            Else
              ' Modifier la ligne aide à montant 
              bSubventionModifiee = True
              bCreanceModifiee = True
            End If
          End If
          ' Set even when the amount is 0 and no row was created, so the recalculation below still
          ' runs.
          Subvention_Appliquee = True
        Case 1

          dataRowAttributionSubvention = dataSetAttributionSubvention.Tables("Aide").Rows(0)
          ' The existing amount is kept only for a single-payment attribution. It is subtracted
          ' later so that only the difference is transferred.
          If Not dataRowAttributionSubvention.Item("SubventionAttrib_Paiement_Separe") Then
            ' Si c'est une aide au paiement unique, on cumule le montant avec le montant de la créance
            MntSubventionLibre = dataRowAttributionSubvention.Item("SubventionAttrib_Mnt")
          End If

          If strParam.Length > 0 Then
            strParam &= "¤"
          End If
          ' The record holds the stored values as they were before any change made below.
          strParam &= Creance_Id & ";"
          strParam &= Subvention_Id & ";"
          strParam &= dataRowAttributionSubvention.Item("SubventionAttrib_Mnt") & ";"
          strParam &= dataRowAttributionSubvention.Item("SubventionMotif_Id") & ";"
          strParam &= IIf(CBool(dataRowAttributionSubvention.Item("SubventionAttrib_Avant_RP")), "T", "F") & ";"
          strParam &= IIf(CBool(dataRowAttributionSubvention.Item("SubventionAttrib_Paiement_Separe")), "T", "F")

          ' Récupérer la ligne aide à montant existante

          If dataRowAttributionSubvention.Item("SubventionAttrib_Mnt") <> MntSubvention OrElse _
            dataRowAttributionSubvention("SubventionMotif_Id") <> SubventionMotif_Id OrElse _
            dataRowAttributionSubvention("SubventionAttrib_Avant_RP") <> AvantRP OrElse _
            dataRowAttributionSubvention("SubventionAttrib_Paiement_Separe") <> PaiementSepare Then
            ' When the row already has a constat, it is not edited. A row with the same number and
            ' the opposite amount cancels it, and a new row carries the new values. These reversal
            ' rows are why the loop above drops negative amounts and repeated numbers.
            If Not IsDBNull(dataRowAttributionSubvention.Item("SubventionAttrib_Constat")) Then

              ' S'il y a un constat, on crée une nouvelle ligne actée
              If CreationSubventionAttrib(Creance_Id, CType(dataRowAttributionSubvention.Item("Subvention_Id"), Integer), _
                                          CType(dataRowAttributionSubvention.Item("SubventionMotif_Id"), Integer), _
                                          CType(-dataRowAttributionSubvention.Item("SubventionAttrib_Mnt"), Integer), _
                                          0, _
                                          CType(dataRowAttributionSubvention.Item("SubventionAttrib_Paiement_Separe"), Boolean), _
                                          CType(dataRowAttributionSubvention.Item("SubventionAttrib_Avant_RP"), Boolean), _
                                          CType(dataRowAttributionSubvention.Item("SubventionAttrib_Num"), Integer)) = -1 Then
                GoTo gError
              Else
                ' With a requested amount of 0, the reversal alone cancels the aid and no
                ' replacement row is written.
                If MntSubvention = 0 Then
                  ' Le montant demandé est 0, l'attribution de l'aide vient d'être annulée
                  bSubventionAnnulee = True
                Else
                  If CreationSubventionAttrib(Creance_Id, Subvention_Id, SubventionMotif_Id, MntSubvention, 0, PaiementSepare, AvantRP, CType(dataRowAttributionSubvention.Item("SubventionAttrib_Num"), Integer)) = -1 Then
                    GoTo gError
                  Else
                    ' Le montant demandé est supérieur à 0, la ligne actée de l'attribution a été recréée
                    bSubventionModifiee = True
                  End If
                End If
              End If
            Else
              ' Without a constat, the existing row is deleted or edited in place and keeps its
              ' number.
              If MntSubvention = 0 Then
                ' Le montant demandé est 0, on supprime la ligne aide à montant existante
                If Not SuppressionSubvention(CType(dataRowAttributionSubvention.Item("SubventionAttrib_Id"), Integer)) Then
                  GoTo gError
                Else
                  ' L'aide a été supprimée.L'attribution de l'aide vient d'être annulée
                  bSubventionAnnulee = True
                End If
              Else
                If Not ModificationSubvention(CType(dataRowAttributionSubvention.Item("SubventionAttrib_Id"), Integer), Subvention_Id, _
                                              SubventionMotif_Id, _
                                              MntSubvention, _
                                              0, PaiementSepare, AvantRP, _
                                              CType(dataRowAttributionSubvention("SubventionAttrib_Num"), Integer)) Then
                  GoTo gError
                End If
              End If
              ' Also reached after a deletion, so a cancelled aid reports both bSubventionAnnulee
              ' and bSubventionModifiee.
              bSubventionModifiee = True
            End If
            ' Only reached when at least one stored value differs. Identical values leave every
            ' flag False except Subvention_Appliquee.
            bCreanceModifiee = True
          End If
          Subvention_Appliquee = True
        ' Reported as an error without writing anything.
        Case Else
          msgBox.Show("Erreur de récupération des attributions existantes de l'aide demandée pour la créance de " & sEleNom & " " & sElePre, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
          GoTo gError
      End Select

      ' Si l'attribution à un montant de la subvention a modifé la créance, on la recalcule
      If Subvention_Appliquee Then
        ' With bCreanceATaux the whole host and period is recalculated. Otherwise only the
        ' difference in amount is moved between accounts.
        If bCreanceATaux Then
          ' Cas ajout d'aide
          If Not ELRETRA.RecalculerCreance(Hote_Id, Periode_Id) Then
            GoTo gError
          End If
        Else
          ' Cas suppression de montant
          ' Sélection du mode de l'hôte

          sSql = "  SELECT TSF_Hote.Hote_Id, TSF_Hote.Hote_Mode, ELRETRA_Source.Source_Id, ELRETRA_Source.Compte_Id "
          ' The comma join pairs the creance and its host with the aid and its source. The two
          ' filters narrow it to one creance and one aid. The same DataSet is reused under a new
          ' table name.
          sSql &= " FROM (ELRETRA_Creance INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = ELRETRA_Creance.Hote_Id), (ELRETRA_Subvention INNER JOIN ELRETRA_Source ON ELRETRA_Subvention.Source_Id = ELRETRA_Source.Source_Id) "
          sSql &= " WHERE ELRETRA_Subvention.Subvention_Id = " & Subvention_Id
          sSql &= "   AND ELRETRA_Creance.Creance_Id = " & Creance_Id
          If Not BDD.ExecuteSelect(sSql, "SourceAide", dataSetAttributionSubvention, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo gError
          End If
          If dataSetAttributionSubvention.Tables("SourceAide").Rows.Count = 0 Then
            msgBox.Show("Erreur de récupération de la créance (#" & Creance_Id & ")", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo gError
          Else
            dataRowAttributionSubvention = dataSetAttributionSubvention.Tables("SourceAide").Rows(0)
            Dim Compte_Id_Creance As Integer
            Compte_Id_Creance = GetCompteCreance(Creance_Id)
            Dim Compte_Id_Source As Integer = CType(dataRowAttributionSubvention.Item("Compte_Id"), Integer)
            Dim Source_Id As Integer = CType(dataRowAttributionSubvention.Item("Source_Id"), Integer)

            ' The difference between the new and old single-payment amounts. Example: old 100, new
            ' 150, both single-payment, gives 50. A new amount of 0, or a switch to separate
            ' payment, gives 0 - 100 = -100.
            Dim MntTransfert As Integer = IIf(PaiementSepare, 0, MntSubvention) - MntSubventionLibre
            If MntTransfert > 0 Then
              ' C'est une aide attribuable : prélèvement du montant sur la créance
              idx = 0
              ' For a positive difference, the source account comes first, then the amount, then
              ' the creance account, with Source_Id in the first source slot.
              If Not TransfertEntreComptesELRETRA(idx, Creance_Id, Hote_Id, CType(dataRowAttributionSubvention.Item("Hote_Mode"), Integer), Compte_Id_Source, MntTransfert, Compte_Id_Creance, Acte.DroitsConstates, False, Source_Id, 0, 0, 0) Then
                GoTo gError
              End If
            ElseIf MntTransfert < 0 Then
              ' C'est une créance payée qui annule l'aide : repaiement du montant à la créance 
              idx = 0
              ' For a negative difference, the two accounts swap places, the amount is made
              ' positive and Source_Id moves to the next slot.
              If Not TransfertEntreComptesELRETRA(idx, Creance_Id, Hote_Id, CType(dataRowAttributionSubvention.Item("Hote_Mode"), Integer), Compte_Id_Creance, -MntTransfert, Compte_Id_Source, Acte.DroitsConstates, False, 0, Source_Id, 0, 0) Then
                GoTo gError
              End If
            End If
            ' Runs whenever this branch succeeds, including when the difference is 0 and no
            ' transfer was made.
            If Not ReequilibrerCreance(Creance_Id) Then
              GoTo gError
            End If
          End If
        End If
      End If

    End If


    ' Traitement OK
    Return True

' Every failure path jumps here and returns False. Rows already written by this call are not
' undone here.
gError:


    ' Traitement en erreur

    Return False
  End Function

  ''' <summary>
  ''' Returns the id of the motif with this exact label. It returns 0 when a query or insert fails
  ''' and -1 when a non-empty label is not found. An empty label that is missing is inserted first
  ''' and then looked up again through recursion.
  ''' </summary>
  Public Shared Function GetIdSubventionMotif(ByVal motif As String) As Integer
    Dim result As Integer = -1
    Dim dataSetSubventionMotif_Id As DataSet
    Dim sSql As String = String.Empty
    sSql = "  SELECT SubventionMotif_Id"
    sSql &= " FROM ELRETRA_SubventionMotif"
    sSql &= " WHERE SubventionMotif_Lib = " & VELRELIA.Conversion.Convert.ToTxtBDD(motif)
    dataSetSubventionMotif_Id = New DataSet
    If Not BDD.ExecuteSelect(sSql, "SubventionMotif_Id", dataSetSubventionMotif_Id, False) Then
      msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
      ' Returns 0 here, unlike the -1 used for a label that is not found.
      Return 0
    ElseIf dataSetSubventionMotif_Id.Tables(0).Rows.Count > 0 Then
      result = CType(dataSetSubventionMotif_Id.Tables(0).Rows(0)(0), Integer)
    End If
    ' Only the empty label is created automatically. Any other unknown label returns -1.
    If motif = "" AndAlso dataSetSubventionMotif_Id.Tables(0).Rows.Count = 0 Then
      ' Création du motif
      sSql = " INSERT INTO ELRETRA_SubventionMotif ("
      sSql &= "SubventionMotif_Id, "
      sSql &= "SubventionMotif_Lib, "
      sSql &= "SubventionMotif_Supprime "
      sSql &= ") "
      sSql &= "VALUES ("
      ' The id comes from NextId, which is evaluated inside the SQL statement by the database.
      sSql &= "NextId('ELRETRA_SubventionMotif'), "
      sSql &= " '', "
      sSql &= "False) "
      If Not BDD.ExecuteInsert(sSql, False) Then
        msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Return 0
      End If
      Return GetIdSubventionMotif(motif)

    End If
    Return result
  End Function

  ''' <summary>
  ''' Returns one more than the highest attribution number on the creance, with a floor of 5.
  ''' Example: a highest number of 3 gives 5, 7 gives 8, and no rows gives Null and therefore 5. It
  ''' returns -1 when the query fails.
  ''' </summary>
  Public Shared Function GetNextSubventionAttribNum(ByVal Creance_Id As Integer) As Integer


    Dim dataSetAdnAttributionSubventionNum As DataSet
    Dim sSql As String = String.Empty
    sSql = "  SELECT Max(SubventionAttrib_Num)"
    sSql &= " FROM ELRETRA_SubventionAttrib"
    sSql &= " WHERE Creance_Id = " & Creance_Id
    dataSetAdnAttributionSubventionNum = New DataSet
    If Not BDD.ExecuteSelect(sSql, "SubventionAttribNum", dataSetAdnAttributionSubventionNum, False) Then
      msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
      Return -1
    Else
      Dim NumAideLibe As Integer = 5
      If Not IsDBNull(dataSetAdnAttributionSubventionNum.Tables(0).Rows(0)(0)) Then
        NumAideLibe = Math.Max(5, dataSetAdnAttributionSubventionNum.Tables(0).Rows(0)(0) + 1)
      End If
      Return NumAideLibe
    End If
  End Function

  ''' <summary>
  ''' Stores the period settings of an aid. A default amount or rate of -1 is written as Null. A
  ''' failed insert is passed to GererRetourErreur with False as the fallback value.
  ''' </summary>
  Public Shared Function InsererSubventionPeriode(ByVal Periode_Id As Integer, ByVal Subvention_Id As Integer, ByVal MntPeriode_Defo As Integer, ByVal TauxPeriode_Defo As Integer, ByVal Paiement_Separe As Boolean, ByVal Avant_RP As Boolean, Optional ByVal bThrowExceptionAuLieuDeMessageBox As Boolean = True) As Boolean

    Dim sSql As String

    sSql = " INSERT INTO ELRETRA_SubventionPeriode ("
    sSql &= "Periode_Id, "
    sSql &= "Subvention_Id, "
    sSql &= "SubventionPeriode_Mnt_Defo, "
    sSql &= "SubventionPeriode_Taux_Defo, "
    sSql &= "SubventionPeriode_Paiement_Separe, "
    sSql &= "SubventionPeriode_Avant_RP "
    sSql &= ") "
    sSql &= "VALUES ("
    sSql &= Periode_Id & ", "
    sSql &= Subvention_Id & ", "
    sSql &= IIf(MntPeriode_Defo = -1, "Null", MntPeriode_Defo) & ", "
    sSql &= IIf(TauxPeriode_Defo = -1, "Null", TauxPeriode_Defo) & ", "
    ' The Booleans are concatenated as their text form, True or False, straight into the SQL.
    sSql &= Paiement_Separe & ", "
    sSql &= Avant_RP & ") "

    If Not BDD.ExecuteInsert(sSql, False) Then Return GererRetourErreur(BDD.ErrorMessage, False, bThrowExceptionAuLieuDeMessageBox)

    Return True

  End Function

  ''' <summary>
  ''' Reserves the id before the insert and returns it, or -1 if reserving the id or inserting
  ''' fails. A SubventionVar_Id of 0 or less is stored as Null.
  ''' </summary>
  Public Shared Function InsererSubvention(ByVal Subvention_Lib As String, ByVal Subvention_Lib_Court As String, ByVal Subvention_Paiement_Separe As Boolean, ByVal Subvention_Avant_RP As Boolean, ByVal Source_Id As Integer, ByVal SubventionVar_Id As Integer, Optional ByVal bThrowExceptionAuLieuDeMessageBox As Boolean = True) As Integer

    Dim sSql As String


    Dim newId As Integer = GetNextIdTable("ELRETRA_Subvention", bThrowExceptionAuLieuDeMessageBox)
    If newId = -1 Then
      Return -1
    End If

    sSql = " INSERT INTO ELRETRA_Subvention ("
    sSql &= "Subvention_Id, "
    sSql &= "Subvention_Lib, "
    sSql &= "Subvention_Lib_Court, "
    sSql &= "Subvention_Paiement_Separe, "
    sSql &= "Subvention_Avant_RP, "
    sSql &= "Source_Id, "
    sSql &= "SubventionVar_Id "
    sSql &= ") "
    sSql &= "VALUES ("
    sSql &= newId & ", "
    sSql &= Conversion.Convert.ToTxtBDD(Subvention_Lib) & ", "
    sSql &= Conversion.Convert.ToTxtBDD(Subvention_Lib_Court) & ", "
    sSql &= Subvention_Paiement_Separe & ", "
    sSql &= Subvention_Avant_RP & ", "
    sSql &= Source_Id & ", "
    sSql &= IIf(SubventionVar_Id > 0, SubventionVar_Id, "Null") & ") "

    If Not BDD.ExecuteInsert(sSql, False) Then Return GererRetourErreur(BDD.ErrorMessage, -1, bThrowExceptionAuLieuDeMessageBox)

    Return newId

  End Function

  ''' <summary>
  ''' Reserves an id for the variable aid, inserts the row with its label, departments and flag, and
  ''' returns the new id or -1.
  ''' </summary>
  Public Shared Function InsererSubventionVar(ByVal SubventionVar_Lib As String, ByVal SubventionVar_Departements As String, ByVal SubventionVar_SansExcedent As Boolean, Optional ByVal bThrowExceptionAuLieuDeMessageBox As Boolean = True) As Integer

    Dim newId As Integer

    Dim sSql As String

    newId = GetNextIdTable("ELRETRA_SubventionVar", bThrowExceptionAuLieuDeMessageBox)
    If newId = -1 Then
      Return -1
    End If

    sSql = " INSERT INTO ELRETRA_SubventionVar ("
    sSql &= "SubventionVar_Id, "
    sSql &= "SubventionVar_Lib, "
    sSql &= "SubventionVar_Departements, "
    sSql &= "SubventionVar_SansExcedent "
    sSql &= ") "
    sSql &= "VALUES ("
    sSql &= newId & ", "
    sSql &= Conversion.Convert.ToTxtBDD(SubventionVar_Lib) & ", "
    sSql &= Conversion.Convert.ToTxtBDD(SubventionVar_Departements) & ", "
    sSql &= SubventionVar_SansExcedent & ") "


    If Not BDD.ExecuteInsert(sSql, False) Then Return GererRetourErreur(BDD.ErrorMessage, -1, bThrowExceptionAuLieuDeMessageBox)

    Return newId

  End Function

  ''' <summary>
  ''' Inserts a tranche of a variable aid for a period and returns its new id, or -1. The id is
  ''' reserved before the label check.
  ''' </summary>
  Public Shared Function InsererSubventionVarTranche(ByVal Periode_Id As Integer, ByVal SubventionVar_Id As Integer, ByVal Bareme_Id As Integer, ByVal SubventionVarTranche_Lib As String, ByVal SubventionVarTranche_Base_Sur_Jour As Boolean, ByVal Mnt As Integer, ByVal Mnt_Rp20 As Integer, ByVal Mnt_Rp30 As Integer, ByVal Mnt_Rp40 As Integer, ByVal Mnt_Rp100 As Integer, Optional ByVal bThrowExceptionAuLieuDeMessageBox As Boolean = True) As Integer


    Dim newId As Integer

    Dim sSql As String

    newId = GetNextIdTable("ELRETRA_SubventionVarTranche", bThrowExceptionAuLieuDeMessageBox)
    If newId = -1 Then
      Return -1
    End If

    ' Appends a space to the label until no tranche with the same variable aid, label and period
    ' exists. Example: if "A" and "A " are taken, the row is saved as "A  ".
    Do
      Dim dsVerif As New DataSet
      sSql = "  SELECT SubventionVarTranche_Id"
      sSql &= " FROM ELRETRA_SubventionVarTranche"
      sSql &= " WHERE SubventionVar_Id = " & SubventionVar_Id
      sSql &= "   AND SubventionVarTranche_Lib = " & Conversion.Convert.ToTxtBDD(SubventionVarTranche_Lib)
      sSql &= "   AND Periode_Id = " & Periode_Id
      If Not BDD.ExecuteSelect(sSql, "SubventionVarTranche", dsVerif) Then Return GererRetourErreur(BDD.ErrorMessage, -1, bThrowExceptionAuLieuDeMessageBox)

      If dsVerif.Tables("SubventionVarTranche").Rows.Count = 0 Then
        Exit Do
      Else
        SubventionVarTranche_Lib &= " "
      End If
    Loop

    sSql = "INSERT INTO ELRETRA_SubventionVarTranche (SubventionVarTranche_Id, SubventionVarTranche_Lib, SubventionVar_Id, SubventionVarTranche_Base_Sur_Jour, Periode_Id, Bareme_Id, SubventionVarTranche_Mnt, SubventionVarTranche_Mnt_Rp20, SubventionVarTranche_Mnt_Rp30, SubventionVarTranche_Mnt_Rp40, SubventionVarTranche_Mnt_Rp100) "
    sSql &= "VALUES ("
    sSql &= newId & ", "
    sSql &= Conversion.Convert.ToTxtBDD(SubventionVarTranche_Lib) & ", "
    sSql &= SubventionVar_Id & ", "
    sSql &= SubventionVarTranche_Base_Sur_Jour & ", "
    sSql &= Periode_Id & ", "
    ' A Bareme_Id of -1 is written as Null. The amounts are always written as given.
    sSql &= IIf(Bareme_Id = -1, "Null", Bareme_Id) & ", "
    sSql &= Mnt & ", "
    sSql &= Mnt_Rp20 & ", "
    sSql &= Mnt_Rp30 & ", "
    sSql &= Mnt_Rp40 & ", "
    sSql &= Mnt_Rp100 & ") "


    If Not BDD.ExecuteInsert(sSql, False) Then Return GererRetourErreur(BDD.ErrorMessage, -1, bThrowExceptionAuLieuDeMessageBox)

    Return newId

  End Function

  ''' <summary>
  ''' Links a tranche to a regime with a single insert. It returns True, or the result of
  ''' GererRetourErreur with False as the fallback.
  ''' </summary>
  Public Shared Function InsererSubventionVarTrancheRegime(ByVal SubventionVarTranche_Id As Integer, ByVal Regime_Id As Integer, Optional ByVal bThrowExceptionAuLieuDeMessageBox As Boolean = True) As Boolean

    Dim sSql As String

    sSql = " INSERT INTO ELRETRA_SubventionVarTranche_Regime (SubventionVarTranche_Id, Regime_Id) VALUES ("
    sSql &= SubventionVarTranche_Id & ", "
    sSql &= Regime_Id & ") "

    If Not BDD.ExecuteInsert(sSql, False) Then Return GererRetourErreur(BDD.ErrorMessage, False, bThrowExceptionAuLieuDeMessageBox)

    Return True

  End Function

End Class
