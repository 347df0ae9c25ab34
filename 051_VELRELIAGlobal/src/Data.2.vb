' Shared Data lookups that query the accounting, host and division tables through BDD and turn the
' rows they find into enum values, ids, dates or text. Most methods build their SQL by string
' concatenation and run it with BDD.ExecuteSelect. On a failed read they show BDD.ErrorMessage in
' a message box and return a fallback such as -1, 0, Nothing, DateMin or the local Now.
' GetDivisionId and GetEtabPayeurId create the missing row when the lookup finds nothing: they
' take a new id from NextId, then insert. The date helpers compute school-year boundaries, either
' from a fixed August start or from the MoisDebutAnneeSco entry in ListParametre.
Option Strict Off
Option Explicit On 

Imports System.Data
Imports System.Data.Common
Imports System.Text
Imports System.Resources
Imports VELRELIA.Conversion.Convert
Imports VELRELIA.[Global]
Imports VELRELIA.Ressources

Partial Public Class Data

  ''' <summary>
  ''' Finds which application family an account is assigned to. Only client accounts count, meaning
  ''' account numbers starting with 4. _Etab_Id filters only when it is greater than 0, so 0
  ''' searches every establishment. Only the first returned row is used. The result stays -1 cast to
  ''' Appli when the read fails, when no row matches, or when the code belongs to none of the four
  ''' families.
  ''' </summary>
  Public Shared Function GetCompteAffectAppli(ByVal _Compte_Id As Integer, ByVal _Etab_Id As Integer) As Appli

    Dim ResultSelect As DataSet = New DataSet
    Dim SqlSelect As String

    GetCompteAffectAppli = CType(-1, Appli)

    SqlSelect = " SELECT CptAffect_Application"
    SqlSelect &= " FROM TSC_CptAffect"
    SqlSelect &= " INNER JOIN TSC_Compte ON TSC_CptAffect.Compte_Id = TSC_Compte.Compte_Id"
    SqlSelect &= " WHERE TSC_CptAffect.Compte_Id = " & _Compte_Id
    If _Etab_Id > 0 Then
      SqlSelect &= " AND TSC_CptAffect.Etab_Id = " & _Etab_Id
    End If
    SqlSelect &= " AND TSC_Compte.Compte_Cpt_Affect LIKE '4%' " ' signifie qu'il s'agit d'un compte client

    If Not BDD.ExecuteSelect(SqlSelect, "Liste", ResultSelect) Then
      ' Erreur lors de la lecture
      MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
    ElseIf ResultSelect.Tables(0).Rows.Count > 0 Then
      Dim CptAffect_Appli As Object = ResultSelect.Tables(0).Rows(0).Item("CptAffect_Application")
      ' CptAffect_Appli is an Object, so with Option Strict Off each comparison is late-bound
      ' against the enum values. Codes outside these four groups, such as the Telepaiement ones,
      ' reach the Else branch and give -1.
      If CptAffect_Appli = CompteAffecte.SelfEleves OrElse CptAffect_Appli = CompteAffecte.SelfStagiaires OrElse CptAffect_Appli = CompteAffecte.SelfCommensaux OrElse CptAffect_Appli = CompteAffecte.SelfJetables Then
        GetCompteAffectAppli = Appli.Self
      ElseIf CptAffect_Appli = CompteAffecte.CafetEleves OrElse CptAffect_Appli = CompteAffecte.CafetStagiaires OrElse CptAffect_Appli = CompteAffecte.CafetCommensaux OrElse CptAffect_Appli = CompteAffecte.CafetJetables Then
        GetCompteAffectAppli = Appli.Cafeteria
      ElseIf CptAffect_Appli = CompteAffecte.PhotocopEleves OrElse CptAffect_Appli = CompteAffecte.PhotocopStagiaires OrElse CptAffect_Appli = CompteAffecte.PhotocopCommensaux OrElse CptAffect_Appli = CompteAffecte.PhotocopJetables Then
        GetCompteAffectAppli = Appli.Photocopie
      ElseIf CptAffect_Appli = CompteAffecte.ArticleAVendreEleves OrElse CptAffect_Appli = CompteAffecte.ArticleAVendreStagiaires OrElse CptAffect_Appli = CompteAffecte.ArticleAVendreCommensaux OrElse CptAffect_Appli = CompteAffecte.ArticleAVendreJetables Then
        GetCompteAffectAppli = Appli.ArticleAVendre
      Else
        GetCompteAffectAppli = CType(-1, Appli)
      End If
    End If

  End Function

  ''' <summary>
  ''' Same account lookup with no establishment filter. This one maps the assignment code to the
  ''' kind of host by its audience (pupil, diner, trainee, disposable) rather than by application.
  ''' Unlike GetCompteAffectAppli, it also recognises the Telepaiement codes. It returns -1 on a
  ''' read error, when no row is found or for any other code.
  ''' </summary>
  Public Shared Function GetCompteAffectElecom(ByVal _Compte_Id As Integer) As TypeHote

    Dim ResultSelect As DataSet = New DataSet
    Dim SqlSelect As String

    GetCompteAffectElecom = CType(-1, TypeHote)

    SqlSelect = " SELECT CptAffect_Application"
    SqlSelect &= " FROM TSC_CptAffect"
    SqlSelect &= "   INNER JOIN TSC_Compte ON TSC_CptAffect.Compte_Id = TSC_Compte.Compte_Id"
    SqlSelect &= " WHERE TSC_CptAffect.Compte_Id = " & _Compte_Id
    SqlSelect &= "   AND TSC_Compte.Compte_Cpt_Affect LIKE '4%' " ' signifie qu'il s'agit d'un compte client

    If Not BDD.ExecuteSelect(SqlSelect, "Liste", ResultSelect) Then
      ' Erreur lors de la lecture
      MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
    ElseIf ResultSelect.Tables(0).Rows.Count > 0 Then
      Select Case CType(ResultSelect.Tables(0).Rows(0).Item("CptAffect_Application"), CompteAffecte)
        Case CompteAffecte.CafetEleves, CompteAffecte.ArticleAVendreEleves, CompteAffecte.PhotocopEleves, CompteAffecte.SelfEleves, CompteAffecte.TelepaiementEleves
          ' Compte affecté à un élève
          GetCompteAffectElecom = TypeHote.Eleve
        Case CompteAffecte.CafetCommensaux, CompteAffecte.ArticleAVendreCommensaux, CompteAffecte.PhotocopCommensaux, CompteAffecte.SelfCommensaux, CompteAffecte.TelepaiementCommensaux
          ' Compte affecté à un commensal
          GetCompteAffectElecom = TypeHote.Commensal
        Case CompteAffecte.CafetStagiaires, CompteAffecte.ArticleAVendreStagiaires, CompteAffecte.PhotocopStagiaires, CompteAffecte.SelfStagiaires, CompteAffecte.TelepaiementStagiaires
          ' Compte affecté à un stagiaire
          GetCompteAffectElecom = TypeHote.Stagiaire
        Case CompteAffecte.CafetJetables, CompteAffecte.ArticleAVendreJetables, CompteAffecte.PhotocopJetables, CompteAffecte.SelfJetables, CompteAffecte.TelepaiementJetables
          ' Compte affecté à un Jetable
          GetCompteAffectElecom = TypeHote.Jetable
        Case Else
          GetCompteAffectElecom = CType(-1, TypeHote)
      End Select
    End If

  End Function

  ''' <summary>
  ''' The archive limit is 1 August two school years back, with the school year fixed to start in
  ''' August and not read from MoisDebutAnneeSco. Example: in March of year Y the current school
  ''' year began in Y-1, so the result is 1 August of Y-3. From August of Y onwards, the result is 1
  ''' August of Y-2.
  ''' </summary>
  Public Shared Function GetDateArchive() As Date

    Dim YearToArchive As Integer

    YearToArchive = CInt(IIf(Date.Now.Month >= 8, Date.Now.Year, Date.Now.Year - 1))
    YearToArchive -= 2
    GetDateArchive = New Date(YearToArchive, 8, 1)

  End Function

  ''' <summary>
  ''' Returns the first day of the configured start month for the school year containing TheDate.
  ''' Example with MoisDebutAnneeSco = 9: a date in June of Y gives 1 September of Y-1, and a date
  ''' in September of Y gives 1 September of Y. The parameter must exist in ListParametre and hold a
  ''' month number.
  ''' </summary>
  Public Shared Function GetDateDebutAnneeScolaire(ByVal TheDate As Date) As Date

    Dim YearDebut As Integer

    YearDebut = CInt(IIf(TheDate.Month >= ListParametre("MoisDebutAnneeSco").Parametre_Valeur, TheDate.Year, TheDate.Year - 1))

    Return New Date(YearDebut, CInt(ListParametre("MoisDebutAnneeSco").Parametre_Valeur), 1)

  End Function

  ' Début de l'année scolaire d'un libellé "2023/2024" (GetAnneeScolaire) : le 1er du mois
  ' MoisDebutAnneeSco de sa première année
  Public Shared Function GetDateDebutAnneeScolaireFromAnneeScoLib(ByVal AnneeScoLib As String) As Date
    ' Only the text before the first "/" is read as the year. A label whose first part is not
    ' numeric makes CInt throw.
    Return New Date(CInt(AnneeScoLib.Split("/"c)(0)), CInt(ListParametre("MoisDebutAnneeSco").Parametre_Valeur), 1)
  End Function

  ''' <summary>
  ''' Returns the most recent host event, for this establishment, whose act is one of the two
  ''' successful retrieval acts. MAX always yields one row, holding NULL when nothing matches, so
  ''' Rows(0) exists and SiDbNull turns that NULL into its DateMin fallback.
  ''' </summary>
  Public Shared Function GetDateDerniereRecupSiecleReussie(ByVal EtabId As Integer) As Date

    Dim ResultSelect As New DataSet
    Dim SqlSelect As String

    '------- Récupération de la date de dernière récupération siècle réussie -------
    SqlSelect = "  SELECT MAX(EventFiche_Date_Heure) "
    SqlSelect &= " FROM TSF_EventFiche "
    SqlSelect &= "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = TSF_EventFiche.Hote_Id "
    SqlSelect &= " WHERE Etab_Id = " & EtabId
    SqlSelect &= "   AND EventFiche_Acte IN (" & EventFicheActe.TSF_Old_Acte_RecupSiecleReussi & "," & EventFicheActe.TSF_Old_Acte_SiecleReussiAvecAvoir & ")"

    If Not BDD.ExecuteSelect(SqlSelect, "DateDerniereRecupSiecleReussie", ResultSelect) Then
      MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
      ' Nothing for a Date is the type's default value, not a null reference.
      Return Nothing
    End If
    Return SiDbNull(ResultSelect.Tables("DateDerniereRecupSiecleReussie").Rows(0).Item(0), RetourDbNull.DateMin)

  End Function

  ''' <summary>
  ''' Looks up the client account (class 4) and the product account (class 7) assigned to an
  ''' application. An _Etab_Id of -1 or less searches every establishment, while 0 is applied as a
  ''' real filter here. Both ByRef ids are reset to 0 before the query, so a failed read or a
  ''' missing class leaves 0. When several rows share a class, the last one read wins. Returns False
  ''' on a read error or when no row matches, and True as soon as at least one row exists, even if
  ''' only one class was found.
  ''' </summary>
  Public Shared Function GetDefaultCompte(ByVal _Etab_Id As Integer, ByVal _CptAffect_Application As CompteAffecte, ByRef _Compte_Id4 As Integer, ByRef _Compte_Id7 As Integer) As Boolean

    Dim ResultSelect As DataSet = New DataSet
    Dim SqlSelect As String
    Dim CompteIdx As Integer = 0

    SqlSelect = "SELECT TSC_CptAffect.Compte_Id, TSC_Compte.Compte_Cpt_Affect "
    SqlSelect &= "FROM TSC_CptAffect "
    SqlSelect &= "INNER JOIN TSC_Compte ON TSC_CptAffect.Compte_Id = TSC_Compte.Compte_Id "
    SqlSelect &= "WHERE TSC_CptAffect.CptAffect_Application = " & CInt(_CptAffect_Application) & " "
    SqlSelect &= "   AND (TSC_Compte.Compte_Cpt_Affect LIKE '4%' " 'comptes client
    SqlSelect &= " OR TSC_Compte.Compte_Cpt_Affect LIKE '7%') " ' comptes produit
    If _Etab_Id > -1 Then
      SqlSelect &= "AND TSC_CptAffect.Etab_Id = " & _Etab_Id & " "
    End If
    _Compte_Id4 = 0
    _Compte_Id7 = 0

    If Not BDD.ExecuteSelect(SqlSelect, "Liste", ResultSelect) Then
      ' Erreur lors de la lecture
      MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
      Return False
    Else
      If ResultSelect.Tables(0).Rows.Count > 0 Then
        For Each MyRow As DataRow In ResultSelect.Tables(0).Rows
          If MyRow.Item("Compte_Cpt_Affect").ToString.StartsWith("4") Then
            _Compte_Id4 = MyRow.Item("Compte_Id")
            CompteIdx += 1
          End If
          If MyRow.Item("Compte_Cpt_Affect").ToString.StartsWith("7") Then
            _Compte_Id7 = MyRow.Item("Compte_Id")
            CompteIdx += 1
          End If
        Next
        Return True
      Else
        Return CompteIdx = 2
      End If
    End If
  End Function

  ''' <summary>
  ''' Returns the first account of the given class assigned to the application. Example:
  ''' _ClasseCompte = 7 produces LIKE '7%'. A value of -1 or less for _Etab_Id searches every
  ''' establishment. On a read error or when no row matches, the function ends without an explicit
  ''' Return, so it returns 0, the default Integer value.
  ''' </summary>
  Public Shared Function GetDefaultCompte(ByVal _Etab_Id As Integer, ByVal _CptAffect_Application As CompteAffecte, ByVal _ClasseCompte As Integer) As Integer

    Dim ResultSelect As DataSet = New DataSet
    Dim SqlSelect As String

    SqlSelect = "SELECT TSC_CptAffect.Compte_Id "
    SqlSelect &= "FROM TSC_CptAffect "
    SqlSelect &= "INNER JOIN TSC_Compte ON TSC_CptAffect.Compte_Id = TSC_Compte.Compte_Id "
    SqlSelect &= "WHERE TSC_CptAffect.CptAffect_Application = " & CInt(_CptAffect_Application) & " "
    SqlSelect &= "   AND TSC_Compte.Compte_Cpt_Affect LIKE '" & _ClasseCompte & "%' "
    If _Etab_Id > -1 Then
      SqlSelect &= "AND TSC_CptAffect.Etab_Id = " & _Etab_Id & " "
    End If

    If Not BDD.ExecuteSelect(SqlSelect, "Liste", ResultSelect) Then
      ' Erreur lors de la lecture
      MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
    ElseIf ResultSelect.Tables(0).Rows.Count > 0 Then
      Return ResultSelect.Tables(0).Rows(0).Item("Compte_Id")
    End If

  End Function

  ''' <summary>
  ''' Returns the id of the division with this code in establishment EtabId, creating it when it is
  ''' absent. It returns -1 on any failure. When EtabId is 0 and a division has to be created,
  ''' EtabId is replaced through ByRef by the smallest Etab_Id in TSF_Etab. The lookup itself still
  ''' runs with 0. With Connect True, the method opens the connection and starts a transaction, and
  ''' it commits and closes only after a successful insert.
  ''' </summary>
  Public Shared Function GetDivisionId(ByVal Divcod As String, ByRef EtabId As Integer, Optional ByVal Connect As Boolean = False) As Integer

    Dim ResultSelect As DataSet = Nothing
    Dim SqlSelect As String = String.Empty
    Dim Division_Lib As String

    ' The label starts as the full code and is shortened below only when the code exceeds 20
    ' characters.
    Division_Lib = Divcod

    If Connect Then
      If Not BDD.Open() Then
        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Return -1
      End If
      If Not BDD.BeginTransaction(False) Then
        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Return -1
      End If
    End If

    SqlSelect = " SELECT Division_Id, Etab_Id, Division_Divcod "
    SqlSelect &= " FROM TSF_Division "
    SqlSelect &= " WHERE Division_Divcod = " & ToTxtBDD(Divcod)
    SqlSelect &= " AND Etab_Id = " & EtabId

    ' ResultSelect is reused for every query that follows. The later results are therefore read by
    ' table name ("Division_Id", "Etab_Id") rather than by index.
    If Not BDD.ExecuteSelect(SqlSelect, "Division", ResultSelect, False) Then
      MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      Variables.Trace.AddToLogFile("GetDivisionId1 - " & SqlSelect)
    ElseIf ResultSelect.Tables(0).Rows.Count > 0 Then
      Return ResultSelect.Tables(0).Rows(0).Item("Division_Id")
    Else
      'Recherche du prochain Id
      If Not BDD.ExecuteSelect("SELECT NextId('TSF_Division')", "Division_Id", ResultSelect, False) Then
        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Variables.Trace.AddToLogFile("GetDivisionId2")
      Else
        ' The new id is reserved before the establishment is resolved and before the insert. An
        ' early return after this point leaves that id unused.
        Dim Division_Id As Integer = ResultSelect.Tables("Division_Id").Rows(0).Item(0)

        'S'il n'y a pas d'Etab_Id --> on cherche l'Id le plus petit
        If EtabId = 0 Then
          ' MIN returns one row holding NULL when TSF_Etab is empty. Storing that NULL into the
          ' Integer EtabId goes through a late-bound conversion.
          If Not BDD.ExecuteSelect("SELECT Min(Etab_Id) FROM TSF_Etab", "Etab_Id", ResultSelect, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Variables.Trace.AddToLogFile("SelectEtabId - " & SqlSelect)
            Return -1
          Else
            If ResultSelect.Tables("Etab_Id").Rows.Count > 0 Then
              EtabId = ResultSelect.Tables("Etab_Id").Rows(0).Item(0)
            Else
              Return -1
            End If
          End If
        End If

        ' Example: a 60-character code gives a 20-character Division_Lib and is itself cut to 50
        ' characters. A 30-character code gives a 20-character label and keeps the full code.
        If Divcod.Length > 20 Then
          Division_Lib = Divcod.Substring(0, 20)
          If Divcod.Length > 50 Then
            Divcod = Divcod.Substring(0, 50)
          End If
        End If

        SqlSelect = " INSERT INTO TSF_Division (Division_Id, Etab_Id, Division_Divcod, Division_Lib, Niveau_Id "
        SqlSelect &= "  ) VALUES ("
        SqlSelect &= Division_Id & ","
        SqlSelect &= EtabId & ","
        SqlSelect &= ToTxtBDD(Divcod) & ","
        SqlSelect &= ToTxtBDD(Division_Lib) & ","
        SqlSelect &= "10)"

        If Not BDD.ExecuteInsert(SqlSelect, False) Then
          MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
          Variables.Trace.AddToLogFile("InsertDivision - " & SqlSelect)
        Else
          If Connect Then
            If Not BDD.CommitTransaction(False) Then
              MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
              Return -1
            End If
            If Not BDD.Close() Then
              MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
              Return -1
            End If
          End If

          Return Division_Id
        End If
      End If
    End If
    Return -1

  End Function

  ''' <summary>
  ''' Returns the id of the paying bank whose label matches after both sides pass through the
  ''' database function NoSpecialChar. The BIC and bank code play no part in the search; they are
  ''' only written when a new row is inserted. It returns -1 on a read error, when the bank is not
  ''' found and bAjoutSiNonTrouve is False, or when the label is empty.
  ''' </summary>
  Public Shared Function GetEtabPayeurId(ByVal EtabPayeur_Lib As String, ByVal EtabPayeur_Bic As String, ByVal EtabPayeur_Code_Banque As Integer, Optional ByVal bAjoutSiNonTrouve As Boolean = True) As Integer

    Dim ResultSelect As DataSet = Nothing
    Dim SqlSelect As String = String.Empty

    ' The label is cut to 30 characters before both the search and the insert, so a stored label
    ' can be found again with the same long input.
    If EtabPayeur_Lib.Length > 30 Then
      EtabPayeur_Lib = EtabPayeur_Lib.Substring(0, 30)
    End If

    SqlSelect = "  SELECT EtabPayeur_Id "
    SqlSelect &= " FROM TSC_EtabPayeur "
    SqlSelect &= " WHERE NoSpecialChar(EtabPayeur_Lib) = NoSpecialChar(" & ToTxtBDD(EtabPayeur_Lib) & ")"

    If Not BDD.ExecuteSelect(SqlSelect, "EtabPayeur", ResultSelect, False) Then
      MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    Else
      If ResultSelect.Tables(0).Rows.Count > 0 Then
        Return ResultSelect.Tables(0).Rows(0).Item("EtabPayeur_Id")
      Else
        If bAjoutSiNonTrouve Then
          ' An empty label is never inserted, and the method falls through to -1.
          If EtabPayeur_Lib.Length = 0 Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
          Else
            If Not BDD.ExecuteSelect("SELECT NextId('TSC_EtabPayeur')", "EtabPayeur_Id", ResultSelect, False) Then
              MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
              Dim EtabPayeur_Id As Integer = ResultSelect.Tables("EtabPayeur_Id").Rows(0).Item(0)

              SqlSelect = "  INSERT INTO TSC_EtabPayeur (EtabPayeur_Id, EtabPayeur_Lib, EtabPayeur_Code_Banque, EtabPayeur_Logo, EtabPayeur_Bic, EtabPayeur_Actif) "
              SqlSelect &= " VALUES ("
              SqlSelect &= EtabPayeur_Id & ","
              SqlSelect &= ToTxtBDD(EtabPayeur_Lib) & ", "
              ' A bank code of 0 or less is stored as SQL Null. IIf returns an Object here, and
              ' the concatenation turns it into text.
              SqlSelect &= IIf(EtabPayeur_Code_Banque > 0, EtabPayeur_Code_Banque, "Null") & ", "
              ' The logo is written as an empty string and the new bank is marked active.
              SqlSelect &= "'', "
              SqlSelect &= ToTxtBDD(EtabPayeur_Bic) & ", "
              SqlSelect &= "True )"
              If Not BDD.ExecuteInsert(SqlSelect, False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
              Else
                Return EtabPayeur_Id
              End If
            End If
          End If

        End If
      End If
    End If
    Return -1

  End Function

  ''' <summary>
  ''' Scans bit positions 1 to Appli_Nb_Bornes_Used of the _Bornes mask and returns the first
  ''' position for which IsBitTrue holds. Example: if positions 2 and 3 are set, the result is 2. It
  ''' returns 0 when no position is set within that range or when the application uses no terminals.
  ''' </summary>
  Public Shared Function GetFirstBorne(ByVal _Bornes As Integer, ByVal _Appli As Appli) As Integer

    Dim NbBornesTotal As Integer
    Dim BorneIdx As Integer

    NbBornesTotal = ListAppli.Item(_Appli).Appli_Nb_Bornes_Used

    For BorneIdx = 1 To NbBornesTotal
      If IsBitTrue(_Bornes, BorneIdx) Then
        Return BorneIdx
      End If
    Next

    Return 0

  End Function

  ''' <summary>
  ''' Heure de traitement des synchronisations ("HH:mm") : 02:00 plus 3 secondes par unité du code
  ''' du premier établissement, pour étaler les appels des établissements ; 01:00 en cas d'erreur.
  ''' </summary>
  Public Shared Function GetHeureTraitementParDefaut() As String

    Try
      Dim Code As Integer = 0
      ' Only the first key in the dictionary's enumeration order is used. With no establishment,
      ' Code stays 0 and the result is 02:00.
      For Each EtabKey As Integer In ListEtabConfig.Keys
        Code = CInt(ListEtabConfig(EtabKey).EtabInfos_Code_2p5)
        Exit For
      Next
      ' Example: code 100 adds 3600 + 300 seconds to 01:00, giving 02:05. The seconds are dropped
      ' by "HH:mm", so code 7 (21 seconds) still gives 02:00. A code that cannot be converted to
      ' an integer makes CInt throw, and the Catch returns 01:00.
      Return New Date(1, 1, 1, 1, 0, 0).AddSeconds(3600 + 3 * Code).ToString("HH:mm")
    Catch ex As Exception
      Return "01:00"
    End Try

  End Function

  ''' <summary>
  ''' Reads the current date and time from the database server with now(). It falls back to the
  ''' local Now when the query fails or when the returned value cannot be read as a Date.
  ''' </summary>
  Public Shared Function GetDateHeureDePostgre() As Date

    Dim Resultat As DataSet = New DataSet
    Dim Requete As String = "SELECT now()"

    If Not BDD.ExecuteSelect(Requete, "DateHeureDePostgre", Resultat) Then
      MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
      Return Now
    Else
      Try
        Return Resultat.Tables("DateHeureDePostgre").Rows(0).Item(0)
      Catch ex As Exception
        Return Now
      End Try
    End If

  End Function

  ''' <summary>
  ''' Reads a host's Hote_EleCom and Hote_Mode into the ByRef arguments. They are written only when
  ''' the host row exists; otherwise the caller's values are left as they were. Returns False on a
  ''' read error or for an unknown Hote_Id.
  ''' </summary>
  Public Shared Function GetHoteElecomMode(ByVal _Hote_Id As Integer, ByRef _Hote_EleCom As Integer, ByRef _Hote_Mode As Integer) As Boolean

    Dim SqlSelect As String
    Dim ResultSelect As DataSet = New DataSet

    SqlSelect = "SELECT Hote_EleCom , Hote_Mode FROM TSF_Hote WHERE Hote_Id = " & _Hote_Id & " "
    If Not BDD.ExecuteSelect(SqlSelect, "Hote", ResultSelect) Then
      MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
      Return False
    Else
      If ResultSelect.Tables(0).Rows.Count > 0 Then
        _Hote_EleCom = ResultSelect.Tables("Hote").Rows(0).Item("Hote_EleCom")
        _Hote_Mode = ResultSelect.Tables("Hote").Rows(0).Item("Hote_Mode")
        Return True
      Else
        Return False
      End If
    End If

  End Function

  ''' <summary>
  ''' Returns a Hashtable keyed by column name holding the host's last name, first name, division
  ''' code, regime, mode label and card number. It returns Nothing on a read error or when the host
  ''' is unknown. The LEFT JOINs keep hosts without a division or regime; their missing values come
  ''' back through SiDbNull as text.
  ''' </summary>
  Public Shared Function GetHoteInfos(ByVal _Hote_Id As Integer) As Hashtable

    Dim SqlSelect As String
    Dim ResultSelect As New DataSet
    Dim Hashtable As New Hashtable
    Dim ModeResourceManager As New System.Resources.ResourceManager("VELRELIA.Ressources.Mode", GetType(VELRELIA.Ressources.Ressources).Assembly)

    SqlSelect = "SELECT Hote_Elenom , Hote_Elepre, Division_Divcod, Regime_Lib, Hote_Carte, Hote_Elecom, "
    ' The mode label is resolved inside SQL. Each of the three known mode values is mapped to its
    ' localised resource text, quoted by ToTxtBDD. Any other value yields NULL, which SiDbNull
    ' then converts below.
    SqlSelect &= " CASE TSF_Hote.Hote_Mode "
    SqlSelect &= "   WHEN " & CInt(TypeModeOpera.Inoperant) & " THEN " & ToTxtBDD(ModeResourceManager.GetString(TypeModeOpera.Inoperant)) & " "
    SqlSelect &= "   WHEN " & CInt(TypeModeOpera.Actif) & " THEN " & ToTxtBDD(ModeResourceManager.GetString(TypeModeOpera.Actif)) & " "
    SqlSelect &= "   WHEN " & CInt(TypeModeOpera.Invisible) & " THEN " & ToTxtBDD(ModeResourceManager.GetString(TypeModeOpera.Invisible)) & " "
    SqlSelect &= " END AS Hote_Mode "
    SqlSelect &= " FROM TSF_Hote"
    SqlSelect &= "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id"
    SqlSelect &= "   LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id"
    SqlSelect &= " WHERE Hote_Id = " & _Hote_Id & " "
    If Not BDD.ExecuteSelect(SqlSelect, "Hote", ResultSelect) Then
      MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
      Return Nothing
    Else
      If ResultSelect.Tables(0).Rows.Count > 0 Then
        ' Nom de famille
        Hashtable.Add("Hote_Elenom", SiDbNull(ResultSelect.Tables("Hote").Rows(0).Item("Hote_Elenom"), RetourDbNull.Texte))
        ' Prénom
        Hashtable.Add("Hote_Elepre", SiDbNull(ResultSelect.Tables("Hote").Rows(0).Item("Hote_Elepre"), RetourDbNull.Texte))
        ' Division de l'hôte
        Hashtable.Add("Division_Divcod", SiDbNull(ResultSelect.Tables("Hote").Rows(0).Item("Division_Divcod"), RetourDbNull.Texte))
        ' Regime
        Hashtable.Add("Regime_Lib", SiDbNull(ResultSelect.Tables("Hote").Rows(0).Item("Regime_Lib"), RetourDbNull.Texte))
        ' Mode opératoire
        Hashtable.Add("Hote_Mode", SiDbNull(ResultSelect.Tables("Hote").Rows(0).Item("Hote_Mode"), RetourDbNull.Texte))
        ' Numéro de Carte
        Hashtable.Add("Hote_Carte", SiDbNull(ResultSelect.Tables("Hote").Rows(0).Item("Hote_Carte"), RetourDbNull.Texte))

        Return Hashtable
      Else
        Return Nothing
      End If
    End If

  End Function

  ''' <summary>
  ''' Returns an empty string when the establishment's configuration does not take school holidays
  ''' into account; otherwise it delegates to the two-argument overload. _Etab_Id must be a key of
  ''' ListEtabConfig.
  ''' </summary>
  Public Shared Function GetJoursVacances(ByVal _DateDebut As Date, ByVal _DateFin As Date, ByVal _Etab_Id As Long) As String

    If ListEtabConfig(_Etab_Id).EtabConfig_Look_Vacances Then
      Return GetJoursVacances(_DateDebut, _DateFin)
    Else
      Return ""
    End If

  End Function

End Class
