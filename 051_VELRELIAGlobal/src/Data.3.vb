' Shared helpers on the partial Data class that read and sometimes write the database through BDD.
' Each query is built by string concatenation, with ToDateBDD and ToTxtBDD formatting the
' literals. Several helpers return comma-separated lists shaped for SQL IN clauses, either quoted
' 'dd/MM/yy' days or bare numbers. Most failures show a MessageBox and return a sentinel such as
' "", -1, 0 or Nothing, while GetNextIdTable (by default) and GetRegimeLib throw instead. The
' get-or-create lookups fetch a new key with NextId before inserting, and surcharge amounts chain
' GetAnomalie, IsBitTrue, a journal check and CalculMajoration.
Imports System.Text.RegularExpressions
Imports VELRELIA.Conversion.Convert
Imports VELRELIA.Config
Imports VELRELIA.Ressources.Ressources

Partial Public Class Data

    ''' <summary>
    ''' Retourne les vacances prévus sur une période donnée
    ''' </summary>
    ''' <param name="_DateDebut">Date de Debut</param>
    ''' <param name="_DateFin">Date de Fin</param>
    ''' <returns>Les jours de vacances sont séparés par une ","
    ''' ex:'22/10/04','25/10/04'</returns>
    Public Shared Function GetJoursVacances(ByVal _DateDebut As Date, ByVal _DateFin As Date) As String
        ' Both a query failure and an empty period return "", so a caller cannot tell them apart
        ' from the result alone.
        Dim DSVacances As New DataSet
        Dim Req As String = "SELECT TO_CHAR(Vacances_Debut, 'DD/MM/YY') AS Vacances_Debut "
        Req &= "FROM TSF_Vacances "
        Req &= "WHERE Vacances_Debut >= " & ToDateBDD(_DateDebut.ToShortDateString) & " "
        ' The upper bound is the day after _DateFin and is exclusive, so starts at any time on the
        ' last day are still included; for 20/10 to 25/10 the test is < 26/10.
        Req &= vbTab & "AND Vacances_Debut < " & ToDateBDD(_DateFin.AddDays(1).ToShortDateString) & " "
        If Not BDD.ExecuteSelect(Req, "Vacances", DSVacances) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return ""
        End If

        Dim Jour As String = ""
        Dim _Row As DataRow
        ' Each value is already text because the SQL formats it as DD/MM/YY, so it is wrapped in
        ' quotes as is, giving 'd1','d2' for an IN clause.
        For Each _Row In DSVacances.Tables("Vacances").Rows
            If Jour <> "" Then Jour &= ","
            Jour &= "'" & _Row!Vacances_Debut & "'"
        Next
        Return Jour
    End Function

    ''' <summary>
    ''' Retourne des jours d'oppositions pour un select clause IN
    ''' </summary>
    ''' <param name="_DateDebut"></param>
    ''' <param name="_DateFin"></param>
    ''' <returns>Les jours sont séparés par une ",", IN DB_YY Format</returns>
    Public Shared Function GetJoursOpposition(ByVal _DateDebut As Date, ByVal _DateFin As Date, ByVal _rowOppo As DataRow()) As String
        ' A Nothing array returns "", and an empty array also ends with "" because the loop never
        ' adds anything.
        If _rowOppo Is Nothing Then Return ""
        Dim sReturn As String = ""
        For Each _Row As DataRow In _rowOppo
            ' Each row gets a fresh copy of the requested bounds, so clipping done for one
            ' opposition does not narrow the next.
            Dim DateDebut, DateFin As Date
            DateDebut = _DateDebut
            DateFin = _DateFin
            ' The start is moved forward to the opposition start when that is later, which keeps
            ' the intersection of the two ranges.
            If _Row("Opposition_Debut") > DateDebut Then
                DateDebut = _Row("Opposition_Debut")
            End If
            ' A null Opposition_Fin is treated as open-ended, so the range runs to _DateFin; e.g.
            ' period 01/03 to 10/03 with an opposition from 05/03 and no end yields six days,
            ' '05/03/yy' to '10/03/yy'.
            If Not IsDBNull(_Row("Opposition_Fin")) AndAlso _Row("Opposition_Fin") < DateFin Then
                DateFin = _Row("Opposition_Fin")
            End If

            ' Both ends are inclusive, and a range with no overlap (start after end) adds nothing.
            ' Days shared by overlapping rows are written once per row.
            While DateDebut <= DateFin
                If sReturn <> "" Then sReturn &= ","
                sReturn &= "'" & DateDebut.ToString("dd/MM/yy") & "'"
                DateDebut = DateDebut.AddDays(1)
            End While

        Next

        Return sReturn
    End Function


    ''' <summary>
    ''' Returns the latest BFM date for one establishment, or across the listed establishments when
    ''' the id is 0 or negative.
    ''' </summary>
    Public Shared Function GetLastDateBFM(ByVal _Etab_Id As Integer) As Date

        Dim Req As String = "SELECT MAX(Bfm_Date) AS Date "
        Req &= "FROM TSC_Bfm "

        If _Etab_Id > 0 Then
            Req &= "WHERE Etab_Id = " & _Etab_Id & " "
        Else
            ' GetListEtab supplies the id list spliced into the IN clause.
            Req &= "WHERE Etab_Id IN (" & GetListEtab() & ") "
        End If

        Dim DSTable As DataSet = New DataSet
        If Not BDD.ExecuteSelect(Req, "Liste", DSTable) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Nothing for a Date is its default value, so a failure and a missing date both come
            ' back as that same minimum date.
            Return Nothing
        Else
            ' MAX over no matching rows still yields one row whose value is null, which is why the
            ' null check is enough here.
            If IsDBNull(DSTable.Tables(0).Rows(0).Item("Date")) Then
                Return Nothing
            Else
                Return DSTable.Tables(0).Rows(0).Item("Date")
            End If
        End If
    End Function

    ''' <summary>
    ''' Builds a map from each establishment id to its latest BFM date, covering every establishment
    ''' present in TSC_Bfm with no GetListEtab filter.
    ''' </summary>
    Public Shared Function GetLastDateBFM() As Dictionary(Of Integer, Date)

        Dim Req As String = "SELECT MAX(Bfm_Date) As Date, Etab_Id  "
        Req &= "FROM TSC_Bfm "
        Req &= " GROUP BY Etab_Id"

        Dim DSTable As DataSet = New DataSet
        If Not BDD.ExecuteSelect(Req, "Liste", DSTable) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Else
            Dim dico As New Dictionary(Of Integer, Date)

            For Each row As DataRow In DSTable.Tables(0).Rows
                ' GROUP BY Etab_Id gives one row per id, so Add does not meet a duplicate key.
                dico.Add(row("Etab_Id"), row("Date"))
            Next
            Return dico
        End If
    End Function


    ''' <summary>
    ''' GetCompteAffectAppli maps the account to its application, with -1 meaning none; the label
    ''' comes from the ListAppli entry for that application.
    ''' </summary>
    Public Shared Function GetLibAppli(ByVal CptAffect As CompteAffecte) As String
        Dim Appli As Appli = GetCompteAffectAppli(CptAffect)
        If Appli <> -1 Then
            Return ListAppli(Appli).Appli_Lib
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Looks up a clearing place by exact label and, unless bAjoutSiNonTrouve is False, creates it
    ''' when missing. Returns -1 on any failure or when it is not found and not added.
    ''' </summary>
    Public Shared Function GetLieuCompensId(ByVal LieuCompens_Lib As String, Optional ByVal bAjoutSiNonTrouve As Boolean = True) As Integer
        Dim DSLieu As DataSet = Nothing
        Dim Req As String = String.Empty

        Req = " SELECT LieuCompens_Id "
        Req &= " FROM TSC_LieuCompens "
        Req &= " WHERE LieuCompens_Lib = " & ToTxtBDD(LieuCompens_Lib)
        If Not BDD.ExecuteSelect(Req, "LieuCompens", DSLieu, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            If DSLieu.Tables(0).Rows.Count > 0 Then
                Return DSLieu.Tables(0).Rows(0).Item("LieuCompens_Id")
            Else
                If bAjoutSiNonTrouve Then
                    ' The same DataSet is reused for the NextId result under its own table name,
                    ' which is why the id is read from that named table and not from Tables(0).
                    If Not BDD.ExecuteSelect("SELECT NextId('TSC_LieuCompens')", "LieuCompens_Id", DSLieu, False) Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Else
                        Dim LieuCompensId As Integer = DSLieu.Tables("LieuCompens_Id").Rows(0).Item(0)
                        ' The new row gets the fetched id and the label, with LieuCompens_CP left
                        ' null.
                        Req = "  INSERT INTO TSC_LieuCompens (LieuCompens_Id, LieuCompens_Lib, LieuCompens_CP) "
                        Req &= " VALUES ("
                        Req &= LieuCompensId & ", "
                        Req &= ToTxtBDD(LieuCompens_Lib) & ", "
                        Req &= "Null "
                        Req &= " )"
                        If Not BDD.ExecuteInsert(Req, False) Then
                            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Else
                            Return LieuCompensId
                        End If
                    End If
                End If
            End If
        End If
        Return -1
    End Function

    ''' <summary>
    ''' GROUP BY makes each usage appear once. The values are joined without quotes, giving a list
    ''' such as 1,3 for a numeric IN clause, and an empty string when the host has none.
    ''' </summary>
    Public Shared Function GetListeUsageAvecAide(ByVal _Hote_Id As Integer) As String
        Dim _Row As DataRow
        Dim sListeUsage As String = String.Empty

        Dim Req As String = "SELECT Aide_Usage "
        Req &= "FROM AID_HoteAide "
        Req &= "INNER JOIN AID_Aide ON AID_HoteAide.Aide_Id = AID_Aide.Aide_Id "
        Req &= "WHERE Hote_Id = " & _Hote_Id & " "
        Req &= "GROUP BY Aide_Usage "

        Dim DSListe As New DataSet
        If Not BDD.ExecuteSelect(Req, "Liste", DSListe) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return String.Empty
        End If

        For Each _Row In DSListe.Tables(0).Rows
            If sListeUsage <> "" Then sListeUsage &= ","
            sListeUsage &= _Row.Item("Aide_Usage")
        Next

        Return sListeUsage
    End Function

    ''' <summary>
    ''' The concatenated enum members become their numeric values, so the result is a list of
    ''' account ids for an IN clause. Paired applications (Self and AccesSelf, Cafeteria and
    ''' AccesCafet) share the same four accounts.
    ''' </summary>
    Public Shared Function GetListCompteAffect(ByVal Appli_Id As Appli) As String
        Select Case Appli_Id
            Case Appli.Self, Appli.AccesSelf
                Return CompteAffecte.Self_Personnel & "," & CompteAffecte.Self_Eleve & "," & CompteAffecte.Self_Invite & "," & CompteAffecte.Self_Factice
            Case Appli.Cafeteria, Appli.AccesCafet
                Return CompteAffecte.Cafet_Personnel & "," & CompteAffecte.Cafet_Eleve & "," & CompteAffecte.Cafet_Invite & "," & CompteAffecte.Cafet_Factice
            Case Appli.Photocopie
                Return CompteAffecte.Pcop_Personnel & "," & CompteAffecte.Pcop_Eleve & "," & CompteAffecte.Pcop_Invite & "," & CompteAffecte.Pcop_Factice
            Case Appli.Acces
                Return CompteAffecte.Acces_Personnel & "," & CompteAffecte.Acces_Eleve & "," & CompteAffecte.Acces_Invite & "," & CompteAffecte.Acces_Factice
            Case Appli.Bail
                Return CompteAffecte.Bail
            Case Appli.GestClef
                Return CompteAffecte.GestClef_Perso
            Case Appli.ArticleAVendre
                Return CompteAffecte.ArticleAVendre_Personnel & "," & CompteAffecte.ArticleAVendre_Eleve & "," & CompteAffecte.ArticleAVendre_Invite & "," & CompteAffecte.ArticleAVendre_Factice
        End Select

        'par défaut on retourne un compte jamais affecté
        Return "0"
    End Function

    ''' <summary>
    ''' Retourne la majoration correspondant à l'anomalie
    ''' </summary>
    ''' <param name="_Anomalie"></param>
    ''' <returns></returns>
    Public Shared Function GetMajoration(ByVal _Anomalie As Anomalie) As Majoration
        ' Any anomaly not listed reaches End Function and returns the enum's default value, 0.
        Select Case _Anomalie
            Case Anomalie.Repas_non_prevu
                Return Majoration.Repas_non_prevu
            Case Anomalie.Repas_non_reserve
                Return Majoration.Repas_non_reserve
            Case Anomalie.Passage_multiple
                Return Majoration.Passage_multiple_non_autorise
            Case Anomalie.Carte_oubliee
                Return Majoration.Carte_oubliee
        End Select
    End Function

    ''' <summary>
    ''' Calcule la majoration, par pourcentage ou par montant
    ''' </summary>
    ''' <param name="MntInitial">Le montant initial du repas</param>
    ''' <param name="MntMajoration">Le montant du pourcentage ou de la majoration elle même</param>
    ''' <param name="TypeMajoration">Le type de la majoration (Pourcentage/Montant)</param>
    ''' <returns>La valeur du montant de la majoration</returns>
    Public Shared Function CalculMajoration(ByVal MntInitial As Integer, ByVal MntMajoration As Integer, ByVal TypeMajoration As MajorationType) As Integer
        ' Example in percentage mode: MntInitial 450 and MntMajoration 1000 give 450 * 1000 /
        ' 10000 = 45. The / operator works in floating point and the result is rounded when stored
        ' in the Integer, so 455 gives 45.5, stored as 46.
        Dim Resultat As Integer
        If TypeMajoration = MajorationType.Pourcentage Then
            'Si le type de la majoration est en pourcentage on calcule le montant par rapport au montant initial
            Resultat = MntInitial * MntMajoration / 10000
            Return Resultat
        Else
            ' In amount mode the stored value is returned as is, whatever the meal price.
            Return MntMajoration
        End If
    End Function

    ''' <summary>
    ''' Returns the localized label of a mode from the Mode resource table.
    ''' </summary>
    Public Shared Function GetModeLib(ByVal Hote_Mode As Mode) As String

        Dim rm As New Resources.ResourceManager("VELRELIA.Ressources.Mode", GetType(VELRELIA.Ressources.Ressources).Assembly)

        Select Case Hote_Mode
            Case Mode.Argent
                ' The enum value is converted to text for the resource key, so the key is the
                ' mode's number as a string.
                Return rm.GetString(Mode.Argent)
            Case Mode.Forfait
                Return rm.GetString(Mode.Forfait)
            Case Mode.ForfaitModule
                Return rm.GetString(Mode.ForfaitModule)
            Case Else
                ' Any other mode falls back to the Forfait label.
                Return rm.GetString(Mode.Forfait)
        End Select
    End Function

    ''' <summary>
    ''' retourne le montant des majorations en fonction du prix du repas passé en paramètre
    ''' </summary>
    ''' <param name="_Hote_Id"></param>
    ''' <param name="_Usage"></param>
    ''' <param name="_Prix_Repas"></param>
    ''' <returns></returns>
    ''' <remarks>
    ''' Vérifie que la majoration n'a pas déjà été sanctionnée pour la vente courante
    ''' </remarks>
    Public Shared Function GetMontantMajorations(ByVal _Hote_Id As Integer, ByVal _Usage As Usage, ByVal _Prix_Repas As Integer, ByVal _Date_Passage As Date, ByVal _Anomalie As Long) As Integer
        Dim Req As String
        Dim DsMajoration As DataSet
        Dim iMontant As Integer = 0

        DsMajoration = New DataSet
        ' _Anomalie is a bit mask of anomalies, and 0 means nothing to charge, so no query runs.
        If _Anomalie <> 0 Then

            Req = "SELECT TSC_Majoration.* "
            Req &= " FROM TSC_HoteMajoration "
            ' Every surcharge linked to the host is loaded, and each one is then kept only if its
            ' anomaly bit is set in the mask.
            Req &= " LEFT JOIN TSC_Majoration ON TSC_HoteMajoration.Majoration_Id = TSC_Majoration.Majoration_Id"
            Req &= " WHERE Hote_Id = " & _Hote_Id
            ' A failed query returns 0, and the same happens later inside the loop, so any amount
            ' already summed is dropped.
            If Not BDD.ExecuteSelect(Req, "Majoration", DsMajoration) Then Return 0
            If DsMajoration.Tables(0).Rows.Count > 0 Then
                Dim _Row As DataRow = Nothing
                Dim iMajoration As Integer
                Dim sNameMajoration As String = ""
                For Each _Row In DsMajoration.Tables(0).Rows
                    iMajoration = _Row!Majoration_Objet
                    ' GetAnomalie turns the surcharge's Majoration_Objet into its anomaly flag,
                    ' and IsBitTrue tests that flag against the mask passed in.
                    Dim _Anomalie2 As Anomalie = GetAnomalie(iMajoration)
                    If IsBitTrue(_Anomalie, _Anomalie2) Then
                        ' Contrôle que cette majoration n'a pas déjà été appliquée pour cette vente
                        Req = "SELECT Journal_Id FROM TSC_Journal "
                        Req &= " WHERE Journal_Usage = " & _Usage
                        Req &= " AND Journal_Acte = " & Acte.Vente
                        Req &= " AND Hote_Id = " & _Hote_Id
                        Req &= " AND Journal_Majoration = " & iMajoration
                        ' Both sides are cast to date, so a surcharge already journaled on a sale
                        ' for this host and usage earlier the same day blocks a second charge
                        ' whatever the time.
                        Req &= " AND Journal_Date_Heure_Action::Date = " & ToDateBDD(_Date_Passage.ToString) & "::Date"

                        Dim DsExisteMajo As New DataSet
                        If Not BDD.ExecuteSelect(Req, "ExisteMajo", DsExisteMajo) Then Return 0
                        'Si elle n'existe pas on ajoute son montant
                        If DsExisteMajo.Tables(0).Rows.Count = 0 Then
                            ' Example: for a 450 meal with a 10% surcharge (stored 1000) and a
                            ' fixed 50 surcharge, neither journaled today, the total is 45 + 50 =
                            ' 95.
                            iMontant += CalculMajoration(_Prix_Repas, _Row!Majoration_Montant, _Row!Majoration_Type)
                        End If
                    End If
                Next
            End If
            Return iMontant
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Returns the highest Appli_Nb_Bornes_Used among the applications in the list, skipping items
    ''' whose value is 0. An empty list gives 0.
    ''' </summary>
    Public Shared Function GetNbBorneMax(ByVal _lstAppli As Infragistics.Win.ValueList) As Integer
        Dim AppliMax As Integer = 0
        Dim Appli As Integer
        For i As Integer = 0 To _lstAppli.ValueListItems.Count - 1
            Appli = _lstAppli.ValueListItems(i).DataValue
            If Appli <> 0 Then
                If ListAppli(Appli).Appli_Nb_Bornes_Used > AppliMax Then
                    AppliMax = ListAppli(Appli).Appli_Nb_Bornes_Used
                End If
            End If
        Next
        Return AppliMax
    End Function

    ''' <summary>
    ''' Counts the divisions of one establishment, or of all listed establishments when the id is 0.
    ''' A negative id takes the single-establishment branch here, unlike GetLastDateBFM.
    ''' </summary>
    Public Shared Function GetNbDivision(ByVal _Etab_Id As Integer) As Integer
        Dim Req As String
        Dim DsDiv As DataSet

        Req = "SELECT COUNT(Division_Id) AS NbDiv "
        Req &= "FROM TSF_Division "

        If _Etab_Id = 0 Then
            Req &= "WHERE Etab_Id IN (" & GetListEtab() & ") "
        Else
            Req &= "WHERE Etab_Id = " & _Etab_Id & " "
        End If

        ' Unless the bVisuDivisionSortante setting is on (it defaults to False when absent),
        ' divisions flagged as outgoing are left out of the count.
        If Not CBool(ConfigTS.Value("bVisuDivisionSortante", False)) Then
            Req &= "AND Division_Sortante = False "
        End If

        DsDiv = New DataSet
        If Not BDD.ExecuteSelect(Req, "NbDiv", DsDiv) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return 0
        End If

        ' COUNT always returns a single row, so Rows(0) is present whenever the query succeeds.
        Return DsDiv.Tables(0).Rows(0).Item("NbDiv")
    End Function

    ''' <summary>
    ''' Asks the database function NextId for the next key of the named table. By default a failure
    ''' throws with the database message, and otherwise it shows a box and returns -1.
    ''' </summary>
    Public Shared Function GetNextIdTable(ByVal sTableName As String, Optional bThrowExceptionAuLieuDeMessageBox As Boolean = True) As Integer
        Dim _Req As String = "SELECT NextId(" & ToTxtBDD(sTableName) & ") "
        Dim _DsNextId As New DataSet
        If Not BDD.ExecuteSelect(_Req, "NextIdTable", _DsNextId, False) Then
            If bThrowExceptionAuLieuDeMessageBox Then
                Throw New Exception(BDD.ErrorMessage)
            Else
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            Return -1
        End If
        Return _DsNextId.Tables("NextIdTable").Rows(0)(0)
    End Function

    ''' <summary>Retourne le prochain jour d'école avec un calendrier personnalisé
    ''' en fonction du paramètre _Jour
    ''' </summary>
    ''' <param name="_DateJour">La date du jour entré en paramètres</param>
    ''' <param name="_Jour">Un Enum qui retourne les vals suivantes:
    ''' Aujourdhui = 0
    ''' Demain = 1
    ''' ApresDemain = 2</param>
    ''' <returns>Le jour d'école choisi dans _Jour</returns>
    ''' <remarks>La fonction appelle la fonction GetNextJourEcole qui contient le nombre de jour entrés en paramètres
    ''' </remarks>
    Public Shared Function GetNextJourEcole(ByVal _Etab_Id As Integer, ByVal _DateJour As Date, ByVal _Jour As AujourdhuiDemain) As Date
        ' Maps the enum to 0, 1 or 2 school days ahead. Any other value reaches End Function and
        ' returns the default Date.
        Select Case _Jour
            Case AujourdhuiDemain.Aujourdhui
                Return GetNextJourEcole(_Etab_Id, _DateJour, 0)
            Case AujourdhuiDemain.Demain
                Return GetNextJourEcole(_Etab_Id, _DateJour, 1)
            Case AujourdhuiDemain.ApresDemain
                Return GetNextJourEcole(_Etab_Id, _DateJour, 2)
        End Select

    End Function

    ''' <summary>
    ''' Fonction qui retourne le prochain jour d'école avec un calendrier
    ''' personnalisé par l'utilisateur
    ''' </summary>
    ''' <param name="_DateJour">Date du jour à partir de laquelle est fait le calcul</param>
    ''' <param name="_NbJours">Le nombre de jour d'école :
    ''' Aujourd'hui = 0
    ''' Demain = 1
    ''' _ApresDemain = 2</param>
    ''' <returns>Le prochain jour d'école en date </returns>
    ''' <remarks>La fonction boucle dans la date en augmentant
    ''' d'un jour à chaque fois jusqu'à ce que le nombre de jours d'école trouvés atteigne le nombre de jour voulu par l'utilisateur
    ''' </remarks>
    Public Shared Function GetNextJourEcole(ByVal _Etab_Id As Integer, ByVal _DateJour As Date, ByVal _NbJours As Integer) As Date
        Dim _NbEssai As Integer = 0
        Dim _TmpDate As Date
        ' Building a new Date from year, month and day drops the time of day, so the result is
        ' always at midnight.
        _TmpDate = New Date(_DateJour.Year, _DateJour.Month, _DateJour.Day)
        ' With 0 the start date is returned even if it is not a school day. Otherwise each step
        ' adds one day and counts it only when IsJourEcole accepts it; e.g. from a Friday with 1,
        ' if Saturday and Sunday are not school days the result is Monday.
        Do While _NbEssai < _NbJours
            _TmpDate = _TmpDate.AddDays(1)
            If IsJourEcole(_Etab_Id, _TmpDate) Then _NbEssai += 1
        Loop

        Return _TmpDate
    End Function

    Public Shared Function GetNomPrenomDetenteurCarte(ByVal Hote_Carte As Integer) As String

        Dim DsHote As DataSet = Nothing
        Dim Req As String = String.Empty

        ' Name and first name are joined with a space in SQL. If several hosts share the card, the
        ' first row returned is used, and no match gives "".
        Req = " SELECT (Hote_Elenom || ' ' || Hote_Elepre) AS NomPrenom "
        Req &= " FROM TSF_Hote "
        Req &= " WHERE Hote_Carte = " & Hote_Carte
        If Not BDD.ExecuteSelect(Req, "Detenteur", DsHote) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return ""
        Else
            If DsHote.Tables(0).Rows.Count > 0 Then
                Return DsHote.Tables(0).Rows(0).Item("NomPrenom")
            End If
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Reads a regime's default mode and self rate into the ByRef arguments. False means only that
    ''' the query failed, and in that case both arguments are left as they were.
    ''' </summary>
    Public Shared Function GetModeTarifParDefautSelonRegime(ByVal Regime_Id As Integer, ByRef ModeDefault As Integer, ByRef TarifSelfDefault As Integer) As Boolean
        Dim DSRegime As DataSet
        Dim Req As String

        Req = "SELECT Regime_Defaut_Mode, Regime_Defaut_Tarif_Self "
        Req &= "FROM TSF_Regime "
        Req &= "WHERE Regime_Id = " & Regime_Id

        DSRegime = New DataSet
        If Not BDD.ExecuteSelect(Req, "ModeTarifSelonRegime", DSRegime) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' When there is not exactly one row, or the default mode is null, both outputs are set to
        ' -1.
        If DSRegime.Tables("ModeTarifSelonRegime").Rows.Count = 1 Then
            Dim row As DataRow = DSRegime.Tables("ModeTarifSelonRegime").Rows(0)
            If IsDBNull(row("Regime_Defaut_Mode")) Then
                ModeDefault = -1
                TarifSelfDefault = -1

            Else
                ModeDefault = row("Regime_Defaut_Mode")
                ' A null rate is turned into 0 by SiDbNull, so with a mode set the rate is never
                ' -1.
                TarifSelfDefault = CInt(SiDbNull(row("Regime_Defaut_Tarif_Self"), RetourDbNull.Zero))
            End If
        Else
            ModeDefault = -1
            TarifSelfDefault = -1
        End If
        Return True
    End Function

    ''' <summary>
    ''' Looks up a regime by label and creates it if missing, returning its id or -1. With Connect
    ''' True it first opens the connection and a transaction on its own.
    ''' </summary>
    Public Shared Function GetRegimeId(ByVal Regime_Lib As String, Optional ByVal Connect As Boolean = False) As Integer
        Dim DSRegime As DataSet = Nothing
        Dim RegimeId As Integer
        Dim Req As String = String.Empty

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

        Req = " SELECT Regime_Id, Regime_Lib "
        Req &= " FROM TSF_Regime "
        Req &= " WHERE Regime_Lib = " & ToTxtBDD(Regime_Lib)
        If Not BDD.ExecuteSelect(Req, "Regime", DSRegime, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Variables.Trace.AddToLogFile("GetRegimeId1 - " & Req)
        Else
            If DSRegime.Tables(0).Rows.Count > 0 Then
                ' The found id is returned straight away; commit and close below run only after a
                ' successful insert.
                Return DSRegime.Tables(0).Rows(0).Item("regime_Id")
            Else
                If Not BDD.ExecuteSelect("SELECT NextId('TSF_Regime')", "Regime_Id", DSRegime, False) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Variables.Trace.AddToLogFile("GetRegimeId2")
                Else
                    ' The new key comes from NextId and is read from the table name given to that
                    ' second query in the reused DataSet.
                    RegimeId = DSRegime.Tables("Regime_Id").Rows(0).Item(0)

                    'on coupe le champ s'il est trop long
                    If Regime_Lib.Length > 30 Then Regime_Lib = Regime_Lib.Substring(0, 30)

                    Req = " INSERT INTO TSF_Regime (Regime_Id, Regime_Lib "
                    Req &= "  ) VALUES ("
                    Req &= RegimeId & ","
                    Req &= ToTxtBDD(Regime_Lib) & ")"

                    If Not BDD.ExecuteInsert(Req, False) Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Variables.Trace.AddToLogFile("InsertRegime - " & Req)
                    Else
                        ' The transaction is committed and the connection closed only when this
                        ' call opened them itself, so a caller using its own transaction keeps
                        ' control of it.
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

                        Return RegimeId
                    End If
                End If
            End If
        End If

        Return -1
    End Function

    ''' <summary>
    ''' Returns a regime's label and throws with the database message if the query fails, instead of
    ''' showing a box.
    ''' </summary>
    Public Shared Function GetRegimeLib(ByVal Regime_Id As Integer) As String
        Dim DsRegime As DataSet = New DataSet
        Dim ReqRegime As String = String.Empty

        ReqRegime = "  SELECT Regime_Lib "
        ReqRegime &= " FROM TSF_Regime "
        ReqRegime &= " WHERE Regime_Id = " & Regime_Id
        If Not BDD.ExecuteSelect(ReqRegime, "Regime_Lib", DsRegime) Then
            Throw New Exception("Erreur dans GetRegimeLib pour le Regime_Id = " & Regime_Id & vbCrLf _
                & "Détail:" & BDD.ErrorMessage)
        End If

        Return DsRegime.Tables("Regime_Lib").Rows(0).Item("Regime_Lib")
    End Function

    ''' <summary>
    ''' Surcharge de la méthode GetTarif
    ''' </summary>
    ''' <param name="_Hote_Id">Identifiant de l'hôte</param>
    ''' <param name="_Appli_Id">Identifiant de l'appli</param>
    ''' <param name="_Usage">Usage sur lequel on vérifie la gestion des tarifs</param>
    ''' <param name="_Num_Borne">Borne faisant ce contrôle</param>
    ''' <param name="_Prix_Montant">le prix renvoyé par référence</param>
    Public Shared Sub GetTarif(ByVal _Hote_Id As Integer, ByVal _Appli_Id As Appli, ByVal _Usage As Usage, ByVal _Num_Borne As Integer, ByRef _Prix_Montant As Integer)
        ' The number and label outputs of the fuller overload are received into locals and
        ' discarded, so only the amount reaches the caller.
        Dim Tmp_Tarif_Num_Tarif As Integer = -1
        Dim TmpTarif_Lib As String = ""
        GetTarif(_Hote_Id, _Appli_Id, _Usage, _Num_Borne, Tmp_Tarif_Num_Tarif, TmpTarif_Lib, _Prix_Montant)
    End Sub

    Public Shared Sub GetTarif(ByVal _Hote_Id As Integer, ByVal _Appli_Id As Appli, ByVal _Usage As Usage, ByVal _Num_Borne As Integer, ByRef _Tarif_Num_Tarif As Integer, ByRef _Tarif_Lib As String, ByRef _Prix_Montant As Integer)
        ' Delegates to the eight-argument overload and discards its last ByRef value.
        Dim Tmp_Prix_Montant As Integer = -1
        GetTarif(_Hote_Id, _Appli_Id, _Usage, _Num_Borne, _Tarif_Num_Tarif, _Tarif_Lib, _Prix_Montant, Tmp_Prix_Montant)
    End Sub

    ''' <summary>
    ''' Requêtes de recherche d'un convive par carte (caisse cafétéria, 037) : la deuxième carte
    ''' ([REMPLACE_CARTE2]) est comparée sur ses 8 derniers caractères.
    ''' </summary>
    Public Shared Sub ModifRequete_Carte2_Compare8Dernier(ByRef sSql As String)
        ' Every occurrence of the placeholder in the ByRef string is replaced; e.g. "WHERE
        ' [REMPLACE_CARTE2] = '12345678'" becomes "WHERE RIGHT(Trim(Hote_Carte2), 8) =
        ' '12345678'", trimming before the last eight characters are taken.
        sSql = sSql.Replace("[REMPLACE_CARTE2]", "RIGHT(Trim(Hote_Carte2), 8)")
    End Sub

End Class
