' Writes one imported row's payment, fixed-amount aid and household income into journal,
' receivable and household data. Each function reads its settings from the shared oImport object
' (final import table, periods, establishment, accounts) and ListParametre's
' UseRevenuFiscalAuLieuDeQF flag. A return of True means the row was handled or deliberately
' skipped. A return of False tells the caller to stop, and most such paths first show a message
' and write a red "ABANDON" line to Rapport. The two ELRETRA functions set bCreanceModifiee to
' True when they changed a receivable, and never reset it to False.
Option Explicit On

Imports VELRELIA.Conversion
Imports VELRELIA.Conversion.Convert
Imports VELRELIA.Affichage
Imports VELRELIA.Passe
Imports VELRELIA.Global
Imports VELRELIA.Global.Variables

Partial Module modFunctions

#Region "Insertion/mise à jour de table Tampon (suite)"

  ''' <summary>
  ''' Returns True without writing anything when Encaiss_Montant is null or converts to zero.
  ''' Otherwise it gathers optional details and resolves the account type. It then draws one piece
  ''' number and makes three calls in order: debit, payment details, credit. Only when all three
  ''' succeed does it hand the piece number back through iJournalPiece. Every other outcome falls
  ''' through to the shared failure block at the end.
  ''' </summary>
  Private Function InsertOrUpdate_Encaiss(ByVal Hote_Id As Integer, ByVal dr As DataRow, ByRef iJournalPiece As Integer) As Boolean
    Dim szSQL As String = ""
    Dim sdsEncaiss As New DataSet()
    Dim FamInf_Id As Integer = 0
    Dim iMontant As Integer = 0
    Dim iReturn As Integer
    Dim dtAction As Date = Now
    Dim szEtabPayeur As String = ""
    Dim szLieuCompens As String = ""
    Dim szDetail As String = "Provenant d'une importation"
    Dim szNumCheque As String = ""
    Dim szTitulaire As String = ""
    Dim AccountType_Id As Integer

    ' The host id used for every journal write below comes from the row's Hote_Id column.
    FamInf_Id = CInt(dr("Hote_Id"))
    If IsDBNull(dr("Encaiss_Montant")) = True Then Return True
    iMontant = AmountToInteger(dr("Encaiss_Montant"))
    If iMontant = 0 Then Return True

    ' Each optional column is looked up on oImport._dtImportFinal before it is read. A missing
    ' column, or an empty action date, keeps the default: Now, empty strings, or the fixed detail
    ' text.
    If oImport._dtImportFinal.Columns.Contains("Encaiss_DateAction") Then
      If dr("Encaiss_DateAction").ToString.Trim.Length > 0 Then dtAction = CDate(dr("Encaiss_DateAction"))
    End If

    If oImport._dtImportFinal.Columns.Contains("Encaiss_EtabPayeur") Then
      szEtabPayeur = CStr(dr("Encaiss_EtabPayeur"))
    End If
    If oImport._dtImportFinal.Columns.Contains("Encaiss_LieuCompens") Then
      szLieuCompens = CStr(dr("Encaiss_LieuCompens"))
    End If
    If oImport._dtImportFinal.Columns.Contains("Encaiss_Titulaire") Then
      szTitulaire = CStr(dr("Encaiss_Titulaire"))
    End If
    If oImport._dtImportFinal.Columns.Contains("Encaiss_NumCheque") Then
      szNumCheque = CStr(dr("Encaiss_NumCheque"))
    End If

    If oImport._dtImportFinal.Columns.Contains("Encaiss_Detail") Then
      szDetail = CStr(dr("Encaiss_Detail"))
    End If

    ' The account type comes from the row's Hote_Mode column when the import has one, otherwise
    ' from TSF_Hote. A failed query clears bModeOk, which sends control straight to the failure
    ' block.
    Dim bModeOk As Boolean = True
    AccountType_Id = -1
    If oImport._dtImportFinal.Columns.Contains("Hote_Mode") Then
      AccountType_Id = CInt(dr("Hote_Mode"))
    Else
      Dim dsMode As New DataSet()
      If VELRELIA.Global.Variables.BDD.ExecuteStoredProcedure("SELECT Hote_Mode FROM TSF_Hote WHERE Hote_Id = " & FamInf_Id, dsMode, False) = False Then
        bModeOk = False
      Else
        AccountType_Id = CInt(dsMode.Tables(0).Rows(0).Item(0))
      End If
    End If

    If bModeOk Then
      Dim JP_Id As Integer

      sdsEncaiss = New DataSet()
      JP_Id = 0
      ' One piece number from NextValeur('Journal_Piece') is passed to both the debit and the
      ' credit call, and is the value returned through iJournalPiece.
      If VELRELIA.Global.Variables.BDD.ExecuteStoredProcedure("SELECT NextValeur('Journal_Piece')", sdsEncaiss, False) = True Then
        JP_Id = CInt(sdsEncaiss.Tables(0).Rows(0).Item(0))

        iReturn = Journal.InsertDebitJournal(FamInf_Id, JP_Id, iMontant, AccountType_Id, VELRELIA.Global.Acte.EncaisseSubvention, szDetail, dtAction, oImport.EncaissDebit, 31683, CType(0, Echeancier.Frequence))
        ' The debit call's result is used as an id: values of 1 or more are passed to
        ' InsertJournalEncaiss, and anything lower counts as failure. This is why the debit must
        ' be written before the payment details.
        If iReturn >= 1 Then
          If Journal.InsertJournalEncaiss(iReturn, szEtabPayeur, szLieuCompens, szNumCheque, szTitulaire, -1, -1, False, "", 0) = False Then
            ' After showing the database error, control still reaches the generic warning and
            ' report lines below.
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
          Else
            ' The credit uses the same amount, account type, act, detail and date as the debit,
            ' but oImport.EncaissCredit instead of oImport.EncaissDebit.
            If Journal.InsertCreditJournal(FamInf_Id, JP_Id, iMontant, AccountType_Id, VELRELIA.Global.Acte.EncaisseSubvention, szDetail, dtAction, oImport.EncaissCredit, 31683, CType(0, Echeancier.Frequence)) >= 1 Then
              iJournalPiece = JP_Id
              Return True
            End If
          End If
        End If
      End If
    End If

    ' Shared failure path for every unsuccessful branch above: a warning box, two red Rapport
    ' lines, then False.
    MessageBox.Show("Erreur lors de l'insertion de l'encaissement de " & dr("Hote_EleNom") & " " & dr("Hote_ElePre"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
    Rapport.Add(dr("Hote_EleNom") & " " & dr("Hote_ElePre") & " : Erreur d'insertion de l'encaissement", System.Drawing.Color.Red)
    Rapport.Add("ABANDON", System.Drawing.Color.Red)
    Return False
  End Function


  ''' <summary>
  ''' Applies the row's AideELRETRA_Montant as a fixed-amount aid to the host's receivable for
  ''' oImport.AideELRETRAPeriode in oImport.Etab. A deleted, blocked or hidden host record is
  ''' reported in red but returns True, so the import goes on.
  ''' </summary>
  Private Function InsertOrUpdate_AideELRETRA(ByVal Hote_Id As Integer, ByVal dr As DataRow, ByRef bCreanceModifiee As Boolean) As Boolean
    Dim sdsCreance As New DataSet
    Dim szSQL As String = ""
    Dim iIdCreance As Integer
    Dim iAideMontant As Integer

    '---------------------------------------------------------------------------------
    'Récupération de la créance (type non blocage paramétré) 
    '  de cet élève sur la période du ELRETRA et dans l'etab sélectionné à l'import
    '---------------------------------------------------------------------------------
    szSQL = "  SELECT Creance_Id, Hote_Supprime, Hote_Cache, Hote_Fiche_Bloque "
    szSQL &= " FROM ELRETRA_Creance "
    szSQL &= "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = ELRETRA_Creance.Hote_Id "
    szSQL &= " WHERE ELRETRA_Creance.Hote_Id = " & Hote_Id
    szSQL &= "   AND Periode_Id = " & oImport.AideELRETRAPeriode
    szSQL &= "   AND ELRETRA_Creance.Etab_Id = " & oImport.Etab
    ' A failed query returns False without any report line.
    If VELRELIA.Global.Variables.BDD.ExecuteSelect(szSQL, "Creance", sdsCreance, False) = False Then Return False

    ' -1 means no receivable was found. If the query returns several rows, only the first is used.
    iIdCreance = -1
    If sdsCreance.Tables("Creance").Rows.Count > 0 Then iIdCreance = CInt(sdsCreance.Tables("Creance").Rows(0).Item("Creance_Id"))

    iAideMontant = -1
    ' The three status checks run in the order deleted, blocked, hidden, and only the first match
    ' is reported. They apply only when a receivable row exists.
    If sdsCreance.Tables("Creance").Rows.Count > 0 AndAlso sdsCreance.Tables("Creance").Rows(0).Item("Hote_Supprime") = True Then
      Rapport.Add(dr("Hote_EleNom") & " " & dr("Hote_ElePre") & " : Aide non récupérée car fiche supprimée", Drawing.Color.Red)
      Return True
    End If

    If sdsCreance.Tables("Creance").Rows.Count > 0 AndAlso sdsCreance.Tables("Creance").Rows(0).Item("Hote_Fiche_Bloque") = True Then
      Rapport.Add(dr("Hote_EleNom") & " " & dr("Hote_ElePre") & " : Aide non récupérée car fiche bloquée", Drawing.Color.Red)
      Return True
    End If

    If sdsCreance.Tables("Creance").Rows.Count > 0 AndAlso sdsCreance.Tables("Creance").Rows(0).Item("Hote_Cache") = True Then
      Rapport.Add(dr("Hote_EleNom") & " " & dr("Hote_ElePre") & " : Aide non récupérée car fiche cachée", Drawing.Color.Red)
      Return True
    End If

    ' A value that is not numeric, or is negative, abandons the import. Zero is accepted, so "-5"
    ' abandons while "0" passes on to the next checks.
    If IsNumeric(dr("AideELRETRA_Montant")) = False OrElse dr("AideELRETRA_Montant") < 0 Then
      MessageBox.Show("La colonne du montant de l'aide ne contient pas un nombre positif", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
      Rapport.Add(dr("Hote_EleNom") & " " & dr("Hote_ElePre") & " : '" & dr("AideELRETRA_Montant") & "' n'est pas un montant d'aide valide", Drawing.Color.Red)
      Rapport.Add("ABANDON", Drawing.Color.Red)
      Return False
    End If
    iAideMontant = AmountToInteger(dr("AideELRETRA_Montant"))

    ' A missing receivable is an error only for a positive amount. With amount 0 and no
    ' receivable, the function returns True without writing anything.
    If iIdCreance = -1 AndAlso iAideMontant > 0 Then
      MessageBox.Show("L'application de l'aide ne peut avoir lieu car la fiche Droits Constatés n'existe pas", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
      Rapport.Add(dr("Hote_EleNom") & " " & dr("Hote_ElePre") & " : Fiche Droits Constatés non initialisée", Drawing.Color.Red)
      Rapport.Add("ABANDON", Drawing.Color.Red)
      Return False
    End If

    ' With a receivable, three steps run in order: check that the aid exists at most once on it,
    ' fetch the motif id, then apply the amount. Even an amount of 0 reaches the apply call.
    If iIdCreance <> -1 Then
      '---------------------------------------------------------------------------------
      'Application de la subvention (type non situation)
      '---------------------------------------------------------------------------------
      If Has0ou1ExemplaireSubventionMontant(iIdCreance, oImport.AideELRETRA) = False Then
        MessageBox.Show("L'application de l'aide à montant ne peut avoir lieu car sur cette période, l'élève a déjà plusieurs exemplaires de cette aide", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Rapport.Add(dr("Hote_EleNom") & " " & dr("Hote_ElePre") & " : Aide à montant déjà attribuée plusieurs fois", Drawing.Color.Red)
        Rapport.Add("ABANDON", Drawing.Color.Red)
        Return False
      End If

      ' The motif id is looked up for an empty label. Any id below 1 abandons the import.
      Dim iIdSubvMotif As Integer = ELRETRA.GetIdSubventionMotif("")
      If iIdSubvMotif < 1 Then
        MessageBox.Show("Erreur de récupération de l'identifiant du motif d'aide ''", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Rapport.Add(dr("Hote_EleNom") & " " & dr("Hote_ElePre") & " : Erreur de récupération de l'identifiant de motif d'aide ''", Drawing.Color.Red)
        Rapport.Add("ABANDON", Drawing.Color.Red)
        Return False
      End If

      ' Only a successful apply marks the receivable as modified for the caller.
      If ELRETRA.AppliquerSubventionMontant(iIdCreance, _
                                        Hote_Id, _
                                        oImport.AideELRETRAPeriode, _
                                        oImport.AideELRETRA, _
                                        iIdSubvMotif, _
                                        iAideMontant, _
                                        CStr(dr("Hote_EleNom")), _
                                        CStr(dr("Hote_ElePre"))) = False Then
        Rapport.Add(dr("Hote_EleNom") & " " & dr("Hote_ElePre") & " : Erreur lors de l'attribution de l'aide", Drawing.Color.Red)
        Rapport.Add("ABANDON", Drawing.Color.Red)
        Return False
      Else
        bCreanceModifiee = True
      End If
    End If

    Return True
  End Function


  ''' <summary>
  ''' Updates the host's own household info from the HoteInfos_ columns and picks the matching
  ''' bracket. It skips the write when nothing changed. Otherwise it writes through Bareme and
  ''' copies the result to every receivable returned for the school year. It returns True on every
  ''' path, whatever the called methods report.
  ''' </summary>
  Private Function InsertOrUpdate_Revenu(ByVal Hote_Id As Integer, ByVal dr As DataRow) As Boolean
    Dim szSQL As String = ""
    Dim sdsFoyer As DataSet
    Dim iBaremeId As Integer
    Dim FamInf_Id As Integer
    Dim iRevenuFiscal As Integer
    Dim iNbEnfantsCharge As Integer

    sdsFoyer = New DataSet()
    FamInf_Id = 0
    iRevenuFiscal = 0
    iNbEnfantsCharge = 0
    iBaremeId = -1

    FamInf_Id = CInt(dr("Hote_Id"))
    ' Skip rules depend on UseRevenuFiscalAuLieuDeQF. With the flag off, a null income skips the
    ' row and the child count is forced to 1. With the flag on, the row is skipped only when both
    ' income and child count are null.
    If IsDBNull(dr("HoteInfos_Revenu_Fiscal")) = True Then
      If CBool(ListParametre.Item("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur) = False OrElse IsDBNull(dr("HoteInfos_Nb_Enfants_Charge")) = True Then Return True
    End If

    iRevenuFiscal = AmountToInteger(dr("HoteInfos_Revenu_Fiscal"))
    If CBool(ListParametre.Item("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur) = True Then
      iNbEnfantsCharge = CInt(dr("HoteInfos_Nb_Enfants_Charge"))
    Else
      iNbEnfantsCharge = 1
    End If

    ' A zero income skips the row when the flag is off. With the flag on, it skips only if the
    ' child count is also 0, so income 0 with 2 children proceeds as (0, 2).
    If iRevenuFiscal = 0 Then
      If CBool(ListParametre.Item("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur) = False OrElse iNbEnfantsCharge = 0 Then Return True
    End If

    ' The host-level lookup passes False and -1, whereas InsertOrUpdate_RevenuELRETRA passes True
    ' and the import period.
    iBaremeId = Bareme.GetIdTrancheBaremeLaPlusBasse(iRevenuFiscal, iNbEnfantsCharge, False, -1)

    Dim udtInfosFoyerActuelles As Bareme.InfosFoyer = Bareme.GetInfosFoyerTS(Hote_Id)

    ' Bracket ids of 0 or below are treated as -1 before being compared with the stored household
    ' info. An exact match on all three values leaves everything untouched.
    If iRevenuFiscal = udtInfosFoyerActuelles.iRevenuFiscal _
        AndAlso iNbEnfantsCharge = udtInfosFoyerActuelles.iNbEnfantsCharge _
        AndAlso IIf(iBaremeId > 0, iBaremeId, -1) = udtInfosFoyerActuelles.iBaremeId Then
      Return True
    End If

    ' Only positive values overwrite the stored ones. For example, income 0 with 2 children keeps
    ' the stored income and replaces only the child count. The forced flag is always cleared and
    ' the bracket is always replaced.
    If iRevenuFiscal > 0 AndAlso iNbEnfantsCharge > 0 Then
      udtInfosFoyerActuelles.iRevenuFiscal = iRevenuFiscal
      udtInfosFoyerActuelles.iNbEnfantsCharge = iNbEnfantsCharge
    ElseIf iRevenuFiscal > 0 Then
      udtInfosFoyerActuelles.iRevenuFiscal = iRevenuFiscal
    ElseIf iNbEnfantsCharge > 0 Then
      udtInfosFoyerActuelles.iNbEnfantsCharge = iNbEnfantsCharge
    End If
    udtInfosFoyerActuelles.bInfosFoyerForcees = False
    udtInfosFoyerActuelles.iBaremeId = CInt(IIf(iBaremeId > 0, iBaremeId, -1))

    Bareme.ModifierInfosFoyerTSEtCorrigerDroitsAuxAidesSelfABareme(Hote_Id, udtInfosFoyerActuelles)

    ' The receivable ids come back as one comma-separated string. Each id is trimmed, parsed and
    ' given the same household info. A Nothing or blank string means nothing is propagated.
    Dim szListeCreances As String = ELRETRA.GetCreancesSuivantesDansAnneeScolaire(Hote_Id, -1, True)
    If (szListeCreances <> Nothing) AndAlso szListeCreances.Trim.Length > 0 Then
      Dim arrCreances As String() = szListeCreances.Split(CChar(","))
      Dim iIdCreance As Integer
      For Each Id As String In arrCreances
        iIdCreance = Int32.Parse(Id.Trim)
        ELRETRA.PropagerInfosFoyerVersCreance(udtInfosFoyerActuelles, iIdCreance)
      Next
    End If

    Return True
  End Function


  ''' <summary>
  ''' Follows the same income and child-count rules as InsertOrUpdate_Revenu, but reads the Creance_
  ''' columns. The target is the receivable for oImport.RevenuELRETRAPeriode in oImport.Etab. The
  ''' receivable's stored values are read first so an unchanged import can be detected.
  ''' </summary>
  Private Function InsertOrUpdate_RevenuELRETRA(ByVal Hote_Id As Integer, ByVal dr As DataRow, ByRef bCreanceModifiee As Boolean) As Boolean
    Dim sdsCreance As New DataSet
    Dim szSQL As String = ""
    Dim iIdCreance As Integer
    Dim iCreance_RevenuFiscal As Integer
    Dim iCreance_NbEnfantsCharge As Integer
    Dim iCreance_BaremeId As Integer
    Dim iRevenuFiscal As Integer
    Dim iNbEnfantsCharge As Integer
    Dim iBaremeId As Integer

    '---------------------------------------------------------------------------------
    'Récupération de la créance (type non blocage paramétré) 
    '  de cet élève sur la période du ELRETRA et dans l'etab sélectionné à l'import
    '---------------------------------------------------------------------------------
    szSQL = "  SELECT Creance_Id, COALESCE(Creance_Revenu_Fiscal, 0) AS Creance_Revenu_Fiscal, COALESCE(Creance_Nb_Enfants_Charge, 0) AS Creance_Nb_Enfants_Charge, COALESCE(Bareme_Id, -1) AS Bareme_Id, Hote_Supprime, Hote_Cache, Hote_Fiche_Bloque "
    szSQL &= " FROM ELRETRA_Creance "
    szSQL &= "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = ELRETRA_Creance.Hote_Id "
    szSQL &= " WHERE ELRETRA_Creance.Hote_Id = " & Hote_Id
    szSQL &= "   AND Periode_Id = " & oImport.RevenuELRETRAPeriode
    szSQL &= "   AND ELRETRA_Creance.Etab_Id = " & oImport.Etab
    ' A failed query returns False without any report line.
    If VELRELIA.Global.Variables.BDD.ExecuteSelect(szSQL, "Creance", sdsCreance, False) = False Then Return False

    ' These defaults match the COALESCE defaults in the query, so a missing receivable compares
    ' like one with no household info.
    iIdCreance = -1
    iCreance_RevenuFiscal = 0
    iCreance_NbEnfantsCharge = 0
    iCreance_BaremeId = -1
    If sdsCreance.Tables("Creance").Rows.Count > 0 Then
      iIdCreance = CInt(sdsCreance.Tables("Creance").Rows(0).Item("Creance_Id"))
      iCreance_RevenuFiscal = CInt(sdsCreance.Tables("Creance").Rows(0).Item("Creance_Revenu_Fiscal"))
      iCreance_NbEnfantsCharge = CInt(sdsCreance.Tables("Creance").Rows(0).Item("Creance_Nb_Enfants_Charge"))
      iCreance_BaremeId = CInt(sdsCreance.Tables("Creance").Rows(0).Item("Bareme_Id"))
    End If

    ' As in InsertOrUpdate_AideELRETRA, a deleted, blocked or hidden host record is reported in
    ' the order deleted, blocked, hidden, and returns True.
    If sdsCreance.Tables("Creance").Rows.Count > 0 AndAlso sdsCreance.Tables("Creance").Rows(0).Item("Hote_Supprime") = True Then
      Rapport.Add(dr("Hote_EleNom") & " " & dr("Hote_ElePre") & " : Infos de foyer ELRETRA non récupérées car fiche supprimée", Drawing.Color.Red)
      Return True
    End If

    If sdsCreance.Tables("Creance").Rows.Count > 0 AndAlso sdsCreance.Tables("Creance").Rows(0).Item("Hote_Fiche_Bloque") = True Then
      Rapport.Add(dr("Hote_EleNom") & " " & dr("Hote_ElePre") & " : Infos de foyer ELRETRA non récupérées car fiche bloquée", Drawing.Color.Red)
      Return True
    End If

    If sdsCreance.Tables("Creance").Rows.Count > 0 AndAlso sdsCreance.Tables("Creance").Rows(0).Item("Hote_Cache") = True Then
      Rapport.Add(dr("Hote_EleNom") & " " & dr("Hote_ElePre") & " : Infos de foyer ELRETRA non récupérées car fiche cachée", Drawing.Color.Red)
      Return True
    End If

    '---------------------------------------------------------------------------------
    'Application des infos de foyer renseignées
    '---------------------------------------------------------------------------------
    iRevenuFiscal = 0
    iNbEnfantsCharge = 0
    iBaremeId = 0

    ' Same null and zero skip rules as the host-level import, keyed on the flag.
    If IsDBNull(dr("Creance_Revenu_Fiscal")) = True Then
      If CBool(ListParametre.Item("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur) = False OrElse IsDBNull(dr("Creance_Nb_Enfants_Charge")) = True Then Return True
    End If

    iRevenuFiscal = AmountToInteger(dr("Creance_Revenu_Fiscal"))
    If CBool(ListParametre.Item("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur) = True Then
      iNbEnfantsCharge = CInt(dr("Creance_Nb_Enfants_Charge"))
    Else
      iNbEnfantsCharge = 1
    End If

    If iRevenuFiscal = 0 Then
      If CBool(ListParametre.Item("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur) = False OrElse iNbEnfantsCharge = 0 Then Return True
    End If

    iBaremeId = Bareme.GetIdTrancheBaremeLaPlusBasse(iRevenuFiscal, iNbEnfantsCharge, True, oImport.RevenuELRETRAPeriode)

    ' The child count is compared only when the flag is on, and the bracket id is compared without
    ' normalising. For example, with the flag off and an income equal to the stored 15000 under
    ' the same bracket, the function returns True here, even when no receivable exists.
    If iRevenuFiscal = iCreance_RevenuFiscal AndAlso (CBool(ListParametre.Item("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur) = False OrElse iNbEnfantsCharge = iCreance_NbEnfantsCharge) AndAlso iBaremeId = iCreance_BaremeId Then Return True

    ' A missing receivable is an error only for a positive income. Income 0 with children under
    ' the flag returns True without writing anything.
    If iIdCreance = -1 AndAlso iRevenuFiscal > 0 Then
      MessageBox.Show("L'application des infos de foyer ELRETRA ne peut avoir lieu car la fiche Droits Constatés n'existe pas", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
      Rapport.Add(dr("Hote_EleNom") & " " & dr("Hote_ElePre") & " : Fiche Droits Constatés non initialisée", Drawing.Color.Red)
      Rapport.Add("ABANDON", Drawing.Color.Red)
      Return False
    End If

    If iIdCreance <> -1 Then
      ' Starts from the receivable's current info and applies the same positive-only merge as the
      ' host-level import.
      Dim udtInfosFoyerCreanceActuelles As Bareme.InfosFoyer = ELRETRA.GetInfosFoyerCreance(iIdCreance)

      If iRevenuFiscal > 0 AndAlso iNbEnfantsCharge > 0 Then
        udtInfosFoyerCreanceActuelles.iRevenuFiscal = iRevenuFiscal
        udtInfosFoyerCreanceActuelles.iNbEnfantsCharge = iNbEnfantsCharge
      ElseIf iRevenuFiscal > 0 Then
        udtInfosFoyerCreanceActuelles.iRevenuFiscal = iRevenuFiscal
      ElseIf iNbEnfantsCharge > 0 Then
        udtInfosFoyerCreanceActuelles.iNbEnfantsCharge = iNbEnfantsCharge
      End If
      udtInfosFoyerCreanceActuelles.bInfosFoyerForcees = False
      udtInfosFoyerCreanceActuelles.iBaremeId = CInt(IIf(iBaremeId > 0, iBaremeId, -1))

      ' On failure it shows the database error and a warning, logs in red, and returns False
      ' before any host or later-receivable update.
      If ELRETRA.ModifierInfosFoyerCreanceEtCorrigerAidesVariables(iIdCreance, udtInfosFoyerCreanceActuelles, False) = False Then
        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Rapport.Add(dr("Hote_EleNom") & " " & dr("Hote_ElePre") & " : Erreur lors de la modification des infos de foyer ELRETRA", Drawing.Color.Red)
        Rapport.Add("ABANDON", Drawing.Color.Red)
        MessageBox.Show("Erreur lors de l'importation des informations de revenu ELRETRA de " & dr("Hote_EleNom") & " " & dr("Hote_ElePre"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Rapport.Add(dr("Hote_EleNom") & " " & dr("Hote_ElePre") & " : Erreur d'importation des informations de revenu ELRETRA", Drawing.Color.Red)
        Rapport.Add("ABANDON", Drawing.Color.Red)
        Return False
      End If

      ' The household record is changed only when ELRETRA.IsNowInPeriodeOuJusteAvant holds for the
      ' import period; the receivable itself is always updated.
      If ELRETRA.IsNowInPeriodeOuJusteAvant(oImport.RevenuELRETRAPeriode) Then
        Bareme.ModifierInfosFoyerTSEtCorrigerDroitsAuxAidesSelfABareme(Hote_Id, udtInfosFoyerCreanceActuelles)
      End If

      ' Later receivables in the school year are looked up starting from the import period. The
      ' receivable is marked modified even if no later receivable exists.
      Dim szListeCreances As String = ELRETRA.GetCreancesSuivantesDansAnneeScolaire(Hote_Id, oImport.RevenuELRETRAPeriode, True)
      If (szListeCreances <> Nothing) AndAlso szListeCreances.Trim.Length > 0 Then
        Dim arrCreances As String() = szListeCreances.Split(CChar(","))
        Dim iIdCreance_Suiv As Integer
        For Each Id As String In arrCreances
          iIdCreance_Suiv = Int32.Parse(Id.Trim)
          ELRETRA.PropagerInfosFoyerVersCreance(udtInfosFoyerCreanceActuelles, iIdCreance_Suiv)
        Next
      End If

      bCreanceModifiee = True
    End If

    Return True
  End Function

#End Region

End Module
