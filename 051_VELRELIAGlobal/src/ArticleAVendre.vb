' Records, partly reverses and deletes sales of articles to hosts as accounting entries in
' TSC_Journal, with one ART_Conso detail row per unit sold. A sale takes a piece number, writes a
' credit entry on the class-7 account and a debit entry on the class-4 account, and stamps both
' with the same serial number. It then stores the unit rows under the debit entry. The serial
' number is what the removal methods use to find both entries again. Database errors are shown in
' a message box and, in the functions, make the call return False.
Imports VELRELIA.Conversion.Convert

Public Class ArticleAVendre

  ''' <summary>
  ''' Supplies the localized report texts that SaveConsoArticleAVendre looks up by key.
  ''' </summary>
  Private Shared rmErreur As New Resources.ResourceManager("VELRELIA.Ressources.Rapport", GetType(VELRELIA.Ressources.Ressources).Assembly)

#Region "Accès aux données"
  Public Overloads Shared Sub DeleteConsoArticleAVendre(ByVal _NumSerie As String)
    ' -1 means no host filter, so every entry with this serial is deleted and no host event is
    ' logged.
    DeleteConsoArticleAVendre(_NumSerie, -1)
  End Sub

  ''' <summary>
  ''' The date is read before the DELETE because the rows no longer exist afterwards, and it is used
  ''' only in the event text. If the SELECT fails, the error is shown but the delete still runs, and
  ''' the event falls back to the text without a date.
  ''' </summary>
  Public Overloads Shared Sub DeleteConsoArticleAVendre(ByVal _NumSerie As String, ByVal Hote_Id As Integer)
    Dim DsConso As New DataSet
    Dim SQL As String
    SQL = "  SELECT Journal_Date_Heure_Action "
    SQL += " FROM TSC_Journal "
    SQL &= " WHERE Journal_Num_Serie = " & NumSerieBDD(_NumSerie)
    If Hote_Id <> -1 Then
      SQL &= " AND Hote_Id = " & Hote_Id
    End If
    If Not BDD.ExecuteSelect(SQL, "Conso", DsConso) Then
      MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End If

    SQL = "  DELETE "
    SQL += " FROM TSC_Journal "
    SQL &= " WHERE Journal_Num_Serie = " & NumSerieBDD(_NumSerie) & " "
    If Hote_Id <> -1 Then
      SQL &= " AND Hote_Id = " & Hote_Id
    End If
    If Not BDD.ExecuteDelete(SQL) Then
      MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
    Else
      If Hote_Id <> -1 Then
        If (Not DsConso Is Nothing) AndAlso DsConso.Tables.Contains("Conso") AndAlso (DsConso.Tables("Conso").Rows.Count > 0) AndAlso Not IsDBNull(DsConso.Tables("Conso").Rows(0)("Journal_Date_Heure_Action")) Then
          Dim DateConso As Date
          DateConso = CDate(DsConso.Tables("Conso").Rows(0)("Journal_Date_Heure_Action"))
          Evenement.SetEvenFiche(Hote_Id, Acte.ArticleAVendre, "Suppression d'une consommation " & "du " & DateConso.ToShortDateString)
        Else
          Evenement.SetEvenFiche(Hote_Id, Acte.ArticleAVendre, "Suppression d'une consommation")
        End If
      End If
    End If
  End Sub

  ''' <summary>
  ''' Removes one unit of an article from a host's sale on the given day. It returns True when
  ''' nothing matches or when the removal succeeded.
  ''' </summary>
  Public Shared Function EnleverUnArticleConsoArticleAVendre(ByVal _Hote_Id As Integer, ByVal _Article_Id As Integer, ByVal _Date_Conso As Date) As Boolean
    Dim DsConso As New DataSet
    Dim SQL As String
    SQL = "  SELECT Journal_Num_Serie, Journal_Id, Conso_Id, Article_Id, Conso_Prix_Vente "
    SQL &= " FROM ART_Conso "
    SQL &= "   INNER JOIN TSC_Journal USING (Journal_Id) "
    ' The subquery keeps only the single latest journal entry of that day that holds the article.
    ' The outer query then returns every detail row of that entry.
    SQL &= " WHERE Journal_Id IN ( "
    SQL &= "     SELECT TSC_Journal.Journal_Id "
    SQL &= "     FROM ART_Conso "
    SQL &= "       INNER JOIN TSC_Journal USING (Journal_Id) "
    SQL &= "     WHERE Hote_Id = " & _Hote_Id
    SQL &= "       AND Journal_Date_Heure_Action::date = " & ToDateBDD(CStr(_Date_Conso))
    SQL &= "       AND Article_Id = " & _Article_Id
    SQL &= "     ORDER BY Journal_Date_Heure_Action DESC "
    SQL &= "     LIMIT 1 "
    SQL &= "   ) "
    SQL &= "   AND Hote_Id = " & _Hote_Id
    ' In PostgreSQL, false sorts before true, so rows of the requested article come first. For
    ' example, with articles 7, 5, 7 and _Article_Id = 7, both rows for 7 are listed before the
    ' row for 5.
    SQL &= " ORDER BY (Article_Id <> " & _Article_Id & ") "
    If Not BDD.ExecuteSelect(SQL, "Conso", DsConso, False) Then
      MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
      Return False
    End If
    ' No sale of this article that day, so there is nothing to remove and the call counts as
    ' success.
    If DsConso.Tables("Conso").Rows.Count = 0 Then
      Return True
    ElseIf DsConso.Tables("Conso").Rows.Count = 1 Then
      ' The last unit of the sale is being removed, so both journal entries sharing the serial
      ' number are deleted instead of being reduced to zero.
      SQL = "  DELETE FROM TSC_Journal "
      SQL &= " WHERE Journal_Num_Serie = " & DsConso.Tables("Conso").Rows(0)("Journal_Num_Serie")
      SQL &= "   AND Hote_Id = " & _Hote_Id
      If Not BDD.ExecuteDelete(SQL, False) Then
        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Return False
      End If
      Return True
    Else
      ' Only the first matching row is handled, because the method returns inside the loop. If no
      ' row matches, the function reaches its end and returns False.
      For Each drConso As DataRow In DsConso.Tables("Conso").Rows
        If drConso("Article_Id") = _Article_Id Then
          ' Each ART_Conso row is one unit, so its sale price is the exact amount to take off the
          ' entries. For example, a three-unit sale at 150 drops from 450 to 300.
          Dim PrixVente As Integer = drConso("Conso_Prix_Vente")
          SQL = "  DELETE FROM ART_Conso "
          SQL &= " WHERE Conso_Id = " & drConso("Conso_Id")
          If Not BDD.ExecuteDelete(SQL, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
          End If
          If PrixVente <> 0 Then
            SQL = "  UPDATE TSC_Journal "
            ' This targets the credit entry through the shared serial number. Rows whose credit is
            ' NULL, such as the debit entry, are left untouched.
            SQL &= " SET Journal_Mnt_Credit = COALESCE(Journal_Mnt_Credit,0) - " & PrixVente
            SQL &= " WHERE Journal_Num_Serie = " & drConso("Journal_Num_Serie")
            SQL &= "   AND Journal_Mnt_Credit IS NOT NULL "
            If Not BDD.ExecuteUpdate(SQL, False) Then
              MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
              Return False
            End If
            SQL = "  UPDATE TSC_Journal "
            ' The detail rows hang on the debit entry, so the row's own Journal_Id selects it.
            SQL &= " SET Journal_Mnt_Debit = COALESCE(Journal_Mnt_Debit,0) - " & PrixVente
            SQL &= " WHERE Journal_Num_Serie = " & drConso("Journal_Num_Serie")
            SQL &= "   AND Journal_Id = " & drConso("Journal_Id")
            If Not BDD.ExecuteUpdate(SQL, False) Then
              MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
              Return False
            End If
          End If
          Return True
        End If
      Next
    End If
  End Function

  ''' <summary>
  ''' Host types other than these three leave both ByRef account ids as the caller passed them.
  ''' </summary>
  Public Shared Sub GetCompteArticleAVendre(ByVal _Hote_EleCom As TypeHote, ByVal _Etab_Id As Integer, ByRef _Compte_Id4 As Integer, ByRef _Compte_Id7 As Integer)
    Select Case _Hote_EleCom
      Case TypeHote.Eleve
        Data.GetDefaultCompte(_Etab_Id, CompteAffecte.ArticleAVendreEleves, _Compte_Id4, _Compte_Id7)
      Case TypeHote.Commensal
        Data.GetDefaultCompte(_Etab_Id, CompteAffecte.ArticleAVendreCommensaux, _Compte_Id4, _Compte_Id7)
      Case TypeHote.Stagiaire
        Data.GetDefaultCompte(_Etab_Id, CompteAffecte.ArticleAVendreStagiaires, _Compte_Id4, _Compte_Id7)
    End Select
  End Sub

  Public Shared Function SaveConsoArticleAVendre(ByVal _Hote_Id As Integer, ByVal _ListeArticles As DataTable, ByVal _Prix_Montant As Integer, ByVal _Date_Conso As Date, ByVal _Hote_Mode As Mode, ByVal _Compte_Id4 As Integer, ByVal _Compte_Id7 As Integer, ByVal _Detail As String, ByVal _NumSerie As String, Optional ByVal _Rapport As clsRapport = Nothing) As Boolean
    Dim DsNextVal As New DataSet
    Dim _Journal_Id As Integer
    Dim _Num_Piece As Integer
    Dim Ret As Boolean

    ' When no report is given, messages go to the shared Rapport.
    If _Rapport Is Nothing Then _Rapport = Rapport

    ' A credit and a debit on the same account would cancel out, so the sale is refused before
    ' anything is written.
    If _Compte_Id4 = _Compte_Id7 Then
      Dim Msg As String
      Msg = "Impossible d'enregistrer cette consommation." & vbNewLine
      Msg &= "Les comptes de classe 4 et 7 sont identiques (=" & _Compte_Id4 & ")"
      MessageBox.Show(Msg, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
      _Rapport.Add(Msg, Color.Red)
      Return False
    End If

    ' Both entries receive this one piece number, which pairs them as a single operation.
    If Not BDD.ExecuteStoredProcedure("SELECT NextValeur('Journal_Piece')", DsNextVal, False) Then
      MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
      Return False
    Else
      _Num_Piece = DsNextVal.Tables(0).Rows(0).Item(0)
      _Journal_Id = Journal.InsertCreditJournal(_Hote_Id, _Num_Piece, _Prix_Montant, _Hote_Mode, Acte.ArticleAVendre, _Detail, _Date_Conso, _Compte_Id7, 31683, 0)
      If _Journal_Id < 1 Then
        _Rapport.Add(rmErreur.GetString("InsertPassageJournalCpt7Ko") & " (" & AmountToDecimal(_Prix_Montant) & ")", Color.Red)
        Ret = False
      Else
        ' Exit Function here returns Ret, which is still False at that point.
        If Not BDD.ExecuteUpdate(" UPDATE TSC_Journal SET Journal_Num_Serie = " & NumSerieBDD(_NumSerie) & " WHERE Journal_Id = " & _Journal_Id, False) Then
          MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
          Ret = False
          Exit Function
        End If
        ' The debit entry goes on the class-4 account. Its id is kept so the unit rows can be
        ' attached to it.
        _Journal_Id = Journal.InsertDebitJournal(_Hote_Id, _Num_Piece, _Prix_Montant, _Hote_Mode, Acte.ArticleAVendre, _Detail, _Date_Conso, _Compte_Id4, 31683, 0)
        If _Journal_Id < 1 Then
          _Rapport.Add(rmErreur.GetString("InsertPassageJournalCpt4Ko") & " (" & AmountToDecimal(_Prix_Montant) & ")", Color.Red)
          Ret = False
        Else
          If Not BDD.ExecuteUpdate(" UPDATE TSC_Journal SET Journal_Num_Serie = " & NumSerieBDD(_NumSerie) & " WHERE Journal_Id = " & _Journal_Id, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Ret = False
            Exit Function
          End If
          ' If the detail rows fail, both journal entries stay written and only the report records
          ' the failure.
          If SauverListeArticlesVendus(_Journal_Id, _ListeArticles) Then
            _Rapport.Add(rmErreur.GetString("InsertPassageArticleAVendreOk") & " (" & AmountToDecimal(_Prix_Montant) & ")")
            Ret = True
          Else
            _Rapport.Add(rmErreur.GetString("InsertArticlesVendusKo") & " (" & AmountToDecimal(_Prix_Montant) & ")", Color.Red)
            Ret = False
          End If
        End If
      End If
    End If
    Return Ret
  End Function

  ''' <summary>
  ''' A value that parses as an integer, with optional sign and surrounding spaces, is written
  ''' unquoted in invariant form: " 0042 " becomes 42. Any other text is quoted, with backslashes
  ''' and single quotes doubled: AB'1 becomes 'AB''1'. Nothing becomes ''.
  ''' </summary>
  Private Shared Function NumSerieBDD(ByVal _NumSerie As String) As String
    Dim Valeur As Decimal
    If Decimal.TryParse(_NumSerie, System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, Valeur) Then
      Return Valeur.ToString(System.Globalization.CultureInfo.InvariantCulture)
    End If
    Return "'" & If(_NumSerie, String.Empty).Replace("\", "\\").Replace("'", "''") & "'"
  End Function

  ''' <summary>
  ''' Rewrites the unit rows of one journal entry. It stops at the first failed statement, and rows
  ''' already inserted remain.
  ''' </summary>
  Private Shared Function SauverListeArticlesVendus(ByVal _Journal_Id As Integer, ByVal _ListeArticles As DataTable) As Boolean
    Dim SQL As String
    ' Clearing the existing rows first means that saving again for the same entry does not
    ' duplicate units.
    SQL = " DELETE FROM ART_Conso WHERE Journal_Id = " & _Journal_Id
    If Not BDD.ExecuteDelete(SQL, False) Then
      MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
      Return False
    End If
    For Each drArticles As DataRow In _ListeArticles.Rows
      ' One row is written per unit. For example, Nb_Article = 3 inserts three rows, and 0 inserts
      ' none.
      For iNbArticle As Integer = 1 To drArticles("Nb_Article")
        SQL = "INSERT INTO ART_Conso "
        SQL &= "(Conso_Id, Journal_Id, Article_Id, Conso_Prix_Vente, Conso_Prix_Revient, Tva_Taux) "
        SQL &= "VALUES ("
        SQL &= "NextId('ART_Conso'), "
        SQL &= _Journal_Id & ", "
        SQL &= drArticles("Article_Id") & ", "
        ' Only the sale price goes through AmountToInteger. The cost price and VAT rate are
        ' written as stored, or as SQL Null.
        SQL &= AmountToInteger(drArticles("Article_Prix_Vente")) & ", "
        SQL &= IIf(IsDBNull(drArticles("Article_Prix_Revient")), "Null", drArticles("Article_Prix_Revient")) & ", "
        SQL &= IIf(IsDBNull(drArticles("Tva_Taux")), "Null", drArticles("Tva_Taux"))
        SQL &= ")"
        If Not BDD.ExecuteInsert(SQL, False) Then
          MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
          Return False
        End If
      Next
    Next
    Return True
  End Function
#End Region

End Class
