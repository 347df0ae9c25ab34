' Records cafeteria passages, surcharges ("majorations") and pre-order contents in the database,
' and lists pending pre-orders for printing. Both SavePassageCafet overloads reject a passage
' whose class 4 and class 7 accounts match, then pass the journal entry to SavePassageSelf. The
' article-list overload then adds one CFT_Conso row per unit sold and updates the TSC_JournalResto
' row with the tray flag and the served pre-order. SaveMajoration writes a credit line and a debit
' line for each surcharge the anomaly bits select. GetPrecommandeCafetToPrint leaves out
' pre-orders that a TSC_JournalResto row already links, so the link written by SavePassageCafet
' removes them from that list.
Imports System.Data
Imports System.Drawing
Imports System.Text
Imports System.Windows.Forms
Imports VELRELIA.Database
Imports VELRELIA.Conversion
Imports VELRELIA.Communication
Imports VELRELIA.Validation
Imports VELRELIA.Message
Imports VELRELIA.Data.Enumere
Imports Infragistics.Win.UltraWinGrid
Imports System.Resources

Partial Public Class Resto

  ''' <summary>
  ''' Saves a passage from a list of articles: the journal entry first, then one consumption row per
  ''' unit, then the tray flag and pre-order link. It returns False at the first failure and shows
  ''' the error. Rows already written by earlier steps stay in place.
  ''' </summary>
  Public Overloads Shared Function SavePassageCafet(ByVal _Hote_Id As Integer, ByVal _ListeArticles As DataTable, _
  ByVal _Usage As Usage, ByVal _Prix_Montant As Integer, ByVal _Date_Passage As Date, _
  ByVal _Hote_Mode As Mode, ByVal _Regime_Id As Integer, ByVal _Num_Borne As Integer, ByVal _Compte_Id4 As Integer, _
  ByVal _Compte_Id7 As Integer, ByVal _Solde As Integer, _
  ByVal _Tarif_Num_Tarif As String, ByVal _Tarif_Lib As String, _
  ByVal _Anomalie As Long, ByVal _Detail As String, _
  ByVal _Local As Boolean, ByVal _NumSerie As String, _
  ByVal _Aide As Boolean, ByVal _Forfait_Module As Integer, _
  ByVal _Num_Ticket As Integer, ByVal _Num_Service As Integer, ByVal _RepriseTicket As Boolean, Optional ByVal _Precommande_Id As Integer = -1) As Boolean
    Dim IndexA, IndexB, NbArticle, JournalResto_Id As Integer
    Dim StrSQL, MessageErreur As String

    ' Identical class 4 and class 7 accounts are refused before anything is written, because the
    ' journal lines would debit and credit the same account.
    If _Compte_Id4 = _Compte_Id7 Then
      MessageErreur = "Impossible d'enregistrer le passage." + vbCrLf
      MessageErreur = MessageErreur + "Les comptes de classe 4 et 7 sont identiques (=" + CStr(_Compte_Id4) + ")"
      MessageBox.Show(MessageErreur, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
      Return False
    End If

    ' On a ticket replay, the journal rows carrying this serial number are deleted first so the
    ' passage is not recorded twice.
    If _RepriseTicket = True Then
      StrSQL = "DELETE "
      StrSQL += " FROM TSC_Journal "
      StrSQL = StrSQL + " WHERE Journal_Num_Serie = " + Convert.ToTxtBDD(_NumSerie)

      If BDD.ExecuteDelete(StrSQL, False) = False Then
        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : Return False
      End If
    End If

    ' The code then uses JournalResto_Id as the Journal_Id of the new passage for both the
    ' CFT_Conso rows and the final UPDATE. The ticket and service numbers are passed through here,
    ' unlike in the other overload.
    If SavePassageSelf(BDD, True, _Hote_Id, Acte.Cafeteria, _Usage, _Prix_Montant, _Date_Passage, _
    _Hote_Mode, _Regime_Id, _Num_Borne, _Compte_Id4, _Compte_Id7, _Solde, _
    _Tarif_Num_Tarif, _Tarif_Lib, _Anomalie, _Detail, _Local, _NumSerie, _Aide, _
    _Forfait_Module, True, JournalResto_Id, _Num_Ticket, _Num_Service, False) Then
      Dim PltEncours As Boolean = False 'Pour valider si il y a 1 plateau standard dans la commande.

      ' Positive-point articles and discount lines are the ones billed. A negative-point row for
      ' the same article that is not a discount reduces the billed quantity.
      Dim ListeArt1() As DataRow = _ListeArticles.Select("Article_Nb_Points >= 0 Or Remise")
      For IndexA = 0 To ListeArt1.Length - 1
        Dim ListeArt2() As DataRow = _ListeArticles.Select("Article_Nb_Points < 0 AND Article_Id = " & ListeArt1(IndexA).Item("Article_Id") & " AND Not Remise")
        If ListeArt2.Length = 0 Then
          NbArticle = CInt(ListeArt1(IndexA).Item("Nb_Article"))
        Else
          ' The negative row's quantity is subtracted from the article's quantity: 3 ordered with
          ' 1 negative gives NbArticle = 2. A result of 0 or less writes no row, because the For
          ' loop does not run.
          NbArticle = CInt(ListeArt1(IndexA).Item("Nb_Article") - ListeArt2(0).Item("Nb_Article"))
        End If

        ' Each unit gets its own CFT_Conso row, so 2 units of an article produce two identical
        ' rows, each with a new NextId.
        For IndexB = 1 To NbArticle
          StrSQL = "INSERT INTO CFT_Conso "
          StrSQL += "(Conso_Id, Journal_Id, Article_Id, Conso_Article, Conso_Mnt, Conso_Prix_Revient, Conso_Nb_Point, Tva_Taux) "
          StrSQL += "VALUES ("
          StrSQL += "NextId('CFT_Conso'), "
          StrSQL = StrSQL + CStr(JournalResto_Id) + ", "
          StrSQL &= ListeArt1(IndexA).Item("Article_Id") & ", "
          StrSQL &= Convert.ToTxtBDD(ListeArt1(IndexA).Item("Article_Lib")) & ", "
          StrSQL += CStr(Convert.AmountToInteger(ListeArt1(IndexA).Item("Prix_Montant"))) + ", "
          StrSQL &= ListeArt1(IndexA).Item("Article_Prix_Revient") & ", "
          StrSQL &= ListeArt1(IndexA).Item("Article_Nb_Points") & ","
          ' A missing VAT rate is written as SQL Null rather than an empty value, which would
          ' break the INSERT.
          StrSQL &= IIf(IsDBNull(ListeArt1(IndexA).Item("Tva_Taux")), "Null", ListeArt1(IndexA).Item("Tva_Taux"))
          StrSQL += ")"

          If BDD.ExecuteInsert(StrSQL, False) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : Return False
          End If
        Next

        ' Once one article is a standard tray the flag stays True, so a single tray anywhere in
        ' the order marks the whole passage.
        If PltEncours = False Then
          PltEncours = CBool(ListeArt1(IndexA).Item("Article_Plateau")) 'on définit si il y a 1 plateau standard dans la commande
        End If
      Next

      StrSQL = " UPDATE TSC_JournalResto"

      ' CStr on a Boolean yields True or False, which the SQL accepts as a boolean literal.
      StrSQL = StrSQL + " SET JournalResto_Cft_Plateau = " + CStr(PltEncours)
      ' The pre-order served by this passage (-1: none) is marked as taken.
      If _Precommande_Id > 0 Then StrSQL = StrSQL + ", Precommande_Id = " + CStr(_Precommande_Id)
      StrSQL = StrSQL + " WHERE Journal_Id = " + CStr(JournalResto_Id)

      If BDD.ExecuteUpdate(StrSQL, False) = False Then
        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : Return False
      End If
      Return True
    Else
      Return False
    End If
  End Function

  ''' <summary>
  ''' Saves a passage with no article detail. The tray flag is given by the caller, and no ticket or
  ''' service number is set, so -1 is passed for both.
  ''' </summary>
  Public Overloads Shared Function SavePassageCafet(ByVal _Hote_Id As Integer, ByVal _Acte As Acte, _
  ByVal _Usage As Usage, ByVal _Prix_Montant As Integer, ByVal _Date_Passage As Date, _
  ByVal _Hote_Mode As Mode, ByVal _Regime_Id As Integer, ByVal _Num_Borne As Integer, ByVal _Compte_Id4 As Integer, _
  ByVal _Compte_Id7 As Integer, ByVal _Solde As Integer, _
  ByVal _Tarif_Num_Tarif As String, ByVal _Tarif_Lib As String, _
  ByVal _Anomalie As Long, ByVal _Detail As String, _
  ByVal _Local As Boolean, ByVal _NumSerie As String, _
  ByVal _Aide As Boolean, ByVal _PltStd As Boolean) As Boolean
    Dim StrSQL, MessageErreur As String
    Dim IdJournalResto As Integer
    Dim DsResult As DataSet
    Dim Forfait_Crecheur As Integer

    If _Compte_Id4 = _Compte_Id7 Then
      MessageErreur = "Impossible d'enregistrer le passage." + vbCrLf
      MessageErreur = MessageErreur + "Les comptes de classe 4 et 7 sont identiques (=" + CStr(_Compte_Id4) + ")"
      MessageBox.Show(MessageErreur, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
      Return False
    End If

    ' Only hosts in ForfaitModule mode carry a module fee. It is read from their profile, and a
    ' null value becomes 0 through SiDbNull. Every other mode passes 0.
    If _Hote_Mode = Mode.ForfaitModule Then
      StrSQL = "SELECT HoteProfil_Forfait_Module "
      StrSQL += "FROM TSF_HoteProfil "
      StrSQL = StrSQL + "WHERE Hote_Id = " + CStr(_Hote_Id) + " "

      DsResult = New DataSet()
      If BDD.ExecuteSelect(StrSQL, "Liste", DsResult) = False Then
        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : Return False
      End If
      ' Reads the first returned row, so the host is expected to have a TSF_HoteProfil row.
      Forfait_Crecheur = CInt(VELRELIA.Conversion.Convert.SiDbNull(DsResult.Tables(0).Rows(0).Item("HoteProfil_Forfait_Module"), VELRELIA.Conversion.Convert.RetourDbNull.Zero))
    Else
      Forfait_Crecheur = 0
    End If

    Return SavePassageSelf(BDD, True, _Hote_Id, _Acte, _Usage, _Prix_Montant, _Date_Passage, _
      _Hote_Mode, _Regime_Id, _Num_Borne, _Compte_Id4, _Compte_Id7, _Solde, _
      _Tarif_Num_Tarif, _Tarif_Lib, _Anomalie, _Detail, _Local, _NumSerie, _Aide, _
      Forfait_Crecheur, True, IdJournalResto, -1, -1, _PltStd)
  End Function

  ''' <summary>
  ''' Convenience overload: it uses the shared BDD connection and shows error messages. Note that it
  ''' reorders the amount and host arguments for the full overload.
  ''' </summary>
  Public Overloads Shared Function SaveMajoration(ByVal _Hote_Id As Integer, ByVal _Prix_Montant As Integer, ByVal _Usage As Usage, _
  ByVal _Date_Passage As Date, ByVal _Compte_Id4 As Integer, ByVal _Compte_Id7 As Integer, _
  ByVal _Anomalie As Long, ByVal _Detail As String, ByVal _Local As Boolean, ByVal _NumSerie As String, Optional ByVal _Rapport As clsRapport = Nothing) As Boolean
    Return SaveMajoration(BDD, True, _Prix_Montant, _Hote_Id, _Usage, _Date_Passage, _Compte_Id4, _Compte_Id7, _Anomalie, _Detail, _Local, _NumSerie, _Rapport)
  End Function

  ''' <summary>
  ''' Writes the surcharges triggered by the passage's anomaly bits. A surcharge is skipped if the
  ''' same host already has one for the same object, usage and day. The result is True only if at
  ''' least one surcharge was written.
  ''' </summary>
  Public Overloads Shared Function SaveMajoration(ByVal _BDD As BddNpgsql, ByVal _MessageErreur As Boolean, ByVal _Prix_Montant As Integer, ByVal _Hote_Id As Integer, ByVal _Usage As Usage, ByVal _Date_Passage As Date, ByVal _Compte_Id4 As Integer, ByVal _Compte_Id7 As Integer, _
  ByVal _Anomalie As Long, ByVal _Detail As String, ByVal _Local As Boolean, ByVal _NumSerie As String, Optional ByVal _Rapport As clsRapport = Nothing) As Boolean
    Dim StrSQL As String
    Dim IdPiece As Integer = 0
    Dim DsResult As New DataSet
    Dim Montant_Majo As Integer
    Dim SaveOk As Boolean = False

    ' Without a caller-supplied report, results go to the shared Rapport.
    If _Rapport Is Nothing Then _Rapport = Rapport

    ' With no anomaly bits nothing is looked up, and the method reports that no surcharge was
    ' inserted and returns False.
    If _Anomalie <> 0 Then
      'on récupère toutes les majos potentiels
      StrSQL = "SELECT TSC_Majoration.* "
      StrSQL = StrSQL + " FROM TSC_HoteMajoration "
      StrSQL = StrSQL + " LEFT JOIN TSC_Majoration ON TSC_HoteMajoration.Majoration_Id = TSC_Majoration.Majoration_Id"
      StrSQL = StrSQL + " WHERE Hote_Id = " + CStr(_Hote_Id)
      ' A surcharge with a usage of 0 or null applies to every usage. Otherwise it must match the
      ' passage's usage.
      StrSQL = StrSQL + "   AND (COALESCE(Majoration_Usage,0) = 0 OR Majoration_Usage = " + CStr(CInt(_Usage)) + ") "

      Dim DsMajoration As New DataSet

      If _BDD.ExecuteSelect(StrSQL, "Majoration", DsMajoration) = False Then
        If _MessageErreur Then MessageBox.Show(_BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Return False
      End If

      If DsMajoration.Tables(0).Rows.Count > 0 Then
        Dim RowMajo As DataRow = Nothing
        Dim Majoration As Integer

        Dim DsNextPieceJ As New DataSet
        ' One piece number is taken for the whole call. Every credit and debit line written below
        ' shares it, which ties each pair, and all pairs of this passage, together.
        If _BDD.ExecuteStoredProcedure("SELECT NextValeur('Journal_Piece')", DsNextPieceJ, False) = False Then
          If _MessageErreur Then MessageBox.Show(_BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
          Return False
        End If

        Dim PieceJ As Integer = DsNextPieceJ.Tables(0).Rows(0)(0)

        For Each RowMajo In DsMajoration.Tables(0).Rows
          Majoration = RowMajo.Item("Majoration_Objet")

          Dim Anomalie As Anomalie = GetAnomalie(Majoration)

          ' A surcharge applies only when the bit for its object, given by GetAnomalie, is set in
          ' the passage's anomaly mask.
          If Convert.IsBitTrue(_Anomalie, Anomalie) Then
            'même jour, même user, même acte, même usage, même objet
            StrSQL = "SELECT Journal_Id FROM TSC_Journal "
            StrSQL = StrSQL + " WHERE Journal_Usage = " + CStr(CInt(_Usage))
            StrSQL = StrSQL + " AND Journal_Acte = " + CStr(1014)
            StrSQL = StrSQL + " AND Hote_Id = " + CStr(_Hote_Id)
            StrSQL = StrSQL + " AND Journal_Majoration = " + CStr(Majoration)
            ' The comparison is on the date part only, so a surcharge already recorded earlier the
            ' same day for the same host, usage and object blocks a new one.
            StrSQL = StrSQL + " AND Journal_Date_Heure_Action::Date = " + Convert.ToDateBDD(_Date_Passage.ToString) + "::Date"

            Dim DsExistMajo As New DataSet
            If _BDD.ExecuteSelect(StrSQL, "ExisteMajo", DsExistMajo) = False Then
              If _MessageErreur Then MessageBox.Show(_BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
              Return False
            End If

            If DsExistMajo.Tables(0).Rows.Count = 0 Then
              Dim MajorationRessource As New System.Resources.ResourceManager("VELRELIA.Ressources.Majoration", GetType(VELRELIA.Ressources.Ressources).Assembly)

              ' The amount comes from CalculMajoration, using the passage price and the
              ' surcharge's own amount and type.
              Montant_Majo = CalculMajoration(_Prix_Montant, RowMajo.Item("Majoration_Montant"), RowMajo.Item("Majoration_Type"))

              ' First line of the pair: the surcharge amount credited to the class 7 account,
              ' under act 1014.
              StrSQL = "INSERT INTO TSC_Journal "
              StrSQL += "(Journal_Id, Hote_Id, Journal_User, Journal_Piece, Journal_Usage, Journal_Mnt_Credit, Journal_Acte, Journal_Detail, Journal_Date_Heure, Journal_Date_Heure_Action, Compte_Id, Journal_Local, Journal_Num_Serie, Journal_Passage_Ok, Journal_Majoration) "
              StrSQL += "VALUES ("
              StrSQL += "NextId('TSC_Journal'), "
              StrSQL += CStr(_Hote_Id) + ", "
              StrSQL += Convert.ToTxtBDD(User_Nom) + ", "
              StrSQL += CStr(PieceJ) + ", "
              StrSQL += CStr(CInt(_Usage)) + ", "
              StrSQL += CStr(Montant_Majo) + ", "
              StrSQL += CStr(1014) + ", "
              ' The label is looked up in the Majoration resource by the object number, such as
              ' "3" for object 3.
              StrSQL += Convert.ToTxtBDD("Majoration " + MajorationRessource.GetString(Majoration.ToString)) + ", "
              StrSQL += Convert.ToDateBDD(Now.ToString) + ", " 'on enregistre toujours tous les actes avec now
              ' The line is stamped with the current time, while the passage date is kept as the
              ' action date. The duplicate check above filters on this action date.
              StrSQL += Convert.ToDateBDD(_Date_Passage.ToString) + ", "
              StrSQL += CStr(_Compte_Id7) + ", "
              StrSQL += CStr(_Local) + ", "
              StrSQL += Convert.ToTxtBDD(_NumSerie) + ", "
              StrSQL += "True, "
              StrSQL += CStr(Majoration)
              StrSQL += ")"

              If _BDD.ExecuteInsert(StrSQL, False) = False Then
                If _MessageErreur Then MessageBox.Show(_BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                _Rapport.Add(rmErreur.GetString("InsertMajorationCpt7Ko") + " (" + CStr(Convert.AmountToDecimal(Montant_Majo)) + ")", Color.Red)
                Return False
              End If

              ' Second line of the pair: the same amount debited to the class 4 account with the
              ' same piece. If this insert fails after the credit succeeded, the credit line
              ' remains.
              StrSQL = "INSERT INTO TSC_Journal "
              StrSQL += "(Journal_Id, Hote_Id, Journal_User, Journal_Piece, Journal_Usage, Journal_Mnt_Debit, Journal_Acte, Journal_Detail, Journal_Date_Heure, Journal_Date_Heure_Action, Compte_Id, Journal_Local, Journal_Num_Serie, Journal_Passage_Ok, Journal_Majoration) "
              StrSQL += "VALUES ("
              StrSQL += "NextId('TSC_Journal'), "
              StrSQL += CStr(_Hote_Id) + ", "
              StrSQL += Convert.ToTxtBDD(User_Nom) + ", "
              StrSQL += CStr(PieceJ) + ", "
              StrSQL += CStr(CInt(_Usage)) + ", "
              StrSQL += CStr(Montant_Majo) + ", "
              StrSQL += CStr(1014) + ", "
              StrSQL += Convert.ToTxtBDD("Majoration " + MajorationRessource.GetString(Majoration.ToString)) + ", "
              StrSQL += Convert.ToDateBDD(Now.ToString) + ", "
              StrSQL += Convert.ToDateBDD(_Date_Passage.ToString) + ", "
              StrSQL += CStr(_Compte_Id4) + ", "
              StrSQL += CStr(_Local) + ", "
              StrSQL += Convert.ToTxtBDD(_NumSerie) + ", "
              StrSQL += "True, "
              StrSQL += CStr(Majoration)
              StrSQL += ")"

              If _BDD.ExecuteInsert(StrSQL, False) = False Then
                If _MessageErreur Then MessageBox.Show(_BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                _Rapport.Add(rmErreur.GetString("InsertMajorationCpt4Ko") + " (" + CStr(Convert.AmountToDecimal(Montant_Majo)) + ")", Color.Red)
                Return False
              Else
                ' Success is set only after both lines of a pair have been written.
                SaveOk = True
              End If
            End If
          End If
        Next
      End If
    End If

    ' The amount shown in the success message is the last surcharge computed in the loop.
    If Not SaveOk Then
      _Rapport.Add(rmErreur.GetString("NotInsertMajoration"))
    Else
      _Rapport.Add(rmErreur.GetString("InsertMajorationOk") + " (" + CStr(Convert.AmountToDecimal(Montant_Majo)) + ")")
    End If

    Return SaveOk
  End Function
  ''' <summary>
  ''' Caisse cafétéria (037) : la précommande servie par ce passage prend le contenu du ticket
  ''' (une ligne par article avec sa quantité, sa formule et l'article offert). Sans précommande
  ''' chargée (-1) il n'y a rien à enregistrer et -1 est rendu ; une erreur lève une exception.
  ''' </summary>
  Public Shared Function InsertOrUpdatePrecommande(ByVal _Hote_Id As Integer, ByVal _ListeArticles As DataTable, ByVal _Usage As Usage, _
  ByVal _Total As Integer, ByVal _Date_Passage As Date, ByVal _Precommande_Id As Integer) As Integer
    ' A pre-order id of 0 or below means none is loaded. Nothing is touched and -1 is returned.
    If _Precommande_Id <= 0 Then Return -1

    ' Existing lines are deleted and the ticket's lines written again, so repeated calls replace
    ' the contents instead of adding to them.
    If Not BDD.ExecuteCommandParam("DELETE FROM CFT_PrecommandeArticle WHERE Precommande_Id = @p0", _Precommande_Id) Then
      Throw New Exception(BDD.ErrorMessage)
    End If
    For Each r As DataRow In _ListeArticles.Rows
      ' Formule_Id and ArticleOffert are optional columns: when a column is missing or its value
      ' is null, the line gets a null formula or False for the free article.
      Dim Formule_Id As Object = If(_ListeArticles.Columns.Contains("Formule_Id") AndAlso Not IsDBNull(r("Formule_Id")), r("Formule_Id"), DBNull.Value)
      Dim Offert As Boolean = _ListeArticles.Columns.Contains("ArticleOffert") AndAlso Not IsDBNull(r("ArticleOffert")) AndAlso CBool(r("ArticleOffert"))
      If Not BDD.ExecuteCommandParam("INSERT INTO CFT_PrecommandeArticle (PrecommandeArticle_Id, Precommande_Id, Article_Id, Quantite, Formule_Id, Article_Offert)" _
                                     & " VALUES (NextId('CFT_PrecommandeArticle'), @p0, @p1, @p2, @p3, @p4)", _
                                     _Precommande_Id, CInt(r("Article_Id")), CInt(r("Nb_Article")), Formule_Id, Offert) Then
        Throw New Exception(BDD.ErrorMessage)
      End If
    Next
    Return _Precommande_Id
  End Function

  ''' <summary>
  ''' Caisse cafétéria (037), édition des précommandes : celles de la période et des repas donnés
  ''' (liste d'usages séparés par des virgules) que la caisse peut servir et qu'aucun passage n'a
  ''' encore prises, une ligne par article commandé.
  ''' </summary>
  Public Shared Function GetPrecommandeCafetToPrint(ByVal _DateDebut As Date, ByVal _DateFin As Date, ByVal _Num_Borne As Integer, ByVal _Usages As String) As DataSet
    Dim ds As New DataSet
    ' Each terminal owns one bit of the pre-order's terminal mask: terminal 3 gives 2^2 = 4.
    Dim Masque As Long = CLng(2 ^ (_Num_Borne - 1))
    Dim sSql As String = "SELECT p.Precommande_Id, p.Precommande_Num, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, rsv.Passage_Reserv_Pour, rsv.Passage_Usage," _
        & " a.Article_Id, a.Article_Lib, pa.Quantite" _
        & " FROM RSV_Passage rsv" _
        & " INNER JOIN CFT_Precommande p ON p.Passage_Id = rsv.Passage_Id" _
        & " INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = rsv.Hote_Id" _
        & " INNER JOIN CFT_PrecommandeArticle pa ON pa.Precommande_Id = p.Precommande_Id" _
        & " INNER JOIN CFT_Article a ON a.Article_Id = pa.Article_Id" _
        & " LEFT JOIN TSC_JournalResto jResto ON jResto.Precommande_Id = p.Precommande_Id" _
        & " WHERE rsv.Passage_Reserv_Pour >= @p0 AND rsv.Passage_Reserv_Pour < @p1" _
        & " AND (rsv.Passage_Borne_Self & @p2 = @p2 OR rsv.Passage_Borne_Self = 0 OR rsv.Passage_Borne_Self IS NULL)" _
        & " AND jResto.Precommande_Id IS NULL"
    Dim Usages As New List(Of Integer)
    ' Entries of the usage list that are not numeric are skipped, so "2,x,4" filters on usages 2
    ' and 4.
    For Each u As String In _Usages.Split(","c)
      If IsNumeric(u) Then Usages.Add(CInt(u))
    Next
    ' If no valid usage remains, no usage filter is added and every usage is listed. The array is
    ' still passed as @p3 but is then not referenced.
    If Usages.Count > 0 Then sSql &= " AND rsv.Passage_Usage = ANY(@p3)"
    sSql &= " ORDER BY rsv.Passage_Reserv_Pour, p.Precommande_Num, a.Article_Lib"
    ' The end bound is the day after DateFin at midnight and is exclusive, so a range ending on
    ' the 5th includes everything reserved on the 5th. Both bounds drop their time part.
    If Not BDD.ExecuteSelectParam(sSql, "Precommande", ds, _DateDebut.Date, _DateFin.Date.AddDays(1), Masque, Usages.ToArray()) Then
      Throw New Exception(BDD.ErrorMessage)
    End If
    Return ds
  End Function
End Class
