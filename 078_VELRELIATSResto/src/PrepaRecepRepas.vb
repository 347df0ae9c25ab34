' Moves restaurant meal data between the main database and an offline exchange file, in both
' directions. PreparationRepas opens a transaction and records or re-dates a pending
' TSF_Preparation row. It then fills one DataSet with filtered host, card and journal tables and
' passes it to WriteFile, which writes XML (zipped when asked), delivers it by copy or FTP, and
' only then commits. ReceptionRepas and the ReceptionRepasSecours overloads read such files back
' through ReadFile, skip entries whose serial number is already journaled, and save the rest
' through Resto and CarteJetable. ReceptionPointage matches raw card reads, decoded by
' GetNumCarteDecodee, against the list built by GetListeCjHotes.
Imports VELRELIA.Global
Imports VELRELIA.Conversion
Imports System.IO
Imports System.Resources
''' <summary>
''' Classe de préparation et de reception des repas
''' </summary>
Public Class PrepaRecepRepas


    ''' <summary>
    ''' One passage row read from a reception file, filled field by field by GetData. A field whose
    ''' column is absent from the file keeps the structure default: 0 for numbers, Nothing for
    ''' strings and the minimum Date for Date_Passage.
    ''' </summary>
    Private Structure DataHote

        Public Etab_Id As Integer
        Public Hote_Id As Integer
        Public Jet_Id As Integer
        Public Acte As Integer
        Public Usage As Integer
        Public Montant As Integer
        Public Date_Passage As Date
        Public Hote_Mode As Integer
        Public Hote_Elecom As Integer
        Public Regime_Id As Integer
        Public NumBorne As Integer
        Public Compte_Id4 As Integer
        Public Compte_Id7 As Integer
        Public Solde_Avant As Integer
        Public Tarif_Num_Tarif As String
        Public Tarif_Lib As String
        Public Anomalie As Long
        Public Detail As String
        ''' <summary>
        ''' Serial number of the passage, kept as text. Together with Acte and Usage it is the key
        ''' used to detect entries already in TSC_Journal. It goes through NombreSql before being
        ''' placed in SQL, so it must hold an integer string or the reception raises an exception.
        ''' </summary>
        Public NumSerie As String

    End Structure

    ''' <summary>
    ''' Kind of card detected by GetNumCarteDecodee. ReceptionPointage uses it to choose how the
    ''' decoded number is matched against the GetListeCjHotes rows. AUCUN is the starting value and
    ''' stays unchanged when the row has no CarteBrute column.
    ''' </summary>
    Public Enum EnumTypeCarte
        AUCUN
        BIOMETRIE_TELECOMMANDE
        VELRELIA
        CARTE2
        TICKET_REMPLACEMENT
    End Enum

    ''' <summary>
    ''' Tallies returned by ReceptionPointage. Each processed row adds to at most one counter:
    ''' CptInsert for a saved passage, CptExist for a serial number already journaled, CptInconnu
    ''' when no single host or card matched, and CptUsageInconnu when no meal usage could be set.
    ''' </summary>
    Public Structure Compteur
        Public CptInsert As Integer
        Public CptExist As Integer
        Public CptInconnu As Integer
        Public CptUsageInconnu As Integer
    End Structure

    ''' <summary>
    ''' Builds the lookup list that ReceptionPointage searches with DataTable.Select. The three
    ''' UNION branches fill the same columns and put -1 in Hote_Id or Jet_Id to show which side a
    ''' row belongs to. The branches give active hosts, disposable cards not burnt or purged with
    ''' their tariff and price, and hosts whose replacement card is in use but not yet applied,
    ''' marked by the literal 'ticketRemplace' in Hote_Carte2.
    ''' </summary>
    Public Shared Function GetListeCjHotes() As DataSet

        Dim req As String
        Dim ds As DataSet

        ' Host branch: Jet_Id is fixed at -1 and the tariff columns are empty. Only hosts that are
        ' not deleted, hidden or blocked, and whose division is absent or not outgoing, are kept.
        req = "SELECT Hote_Id, -1 As Jet_Id, Hote_EleCom, "
        req = req & " Hote_Mode, Hote_Elenom, Hote_Elepre, Regime_Id, Hote_Carte2,"
        req = req & " Division_Divcod, Hote_Carte, Hote_Carte_Codee, Etab_Nom, TSF_Hote.Etab_Id, "
        req = req & " Null As Tarif_Num_Tarif, '' As Tarif_Lib, Null As Prix_Montant"
        req = req & " FROM TSF_Hote"
        req = req & "   INNER JOIN TSF_Etab ON TSF_Etab.Etab_Id = TSF_Hote.Etab_Id "
        req = req & "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id"
        req = req & "   WHERE True "
        req = req & " AND (TSF_Division.Division_Sortante = False "
        req = req & " OR TSF_Hote.Division_Id IS Null) "
        req = req & "AND TSF_Hote.Hote_Supprime = False "
        req = req & "AND TSF_Hote.Hote_Cache = False "
        req = req & "AND TSF_Hote.Hote_Fiche_Bloque = False "

        req = req & " UNION "

        ' Disposable card branch: Hote_Id is -1 and the type column gets TypeHote.CJ. The card
        ' number Jet_Cj is exposed as Hote_Carte, so ReceptionPointage searches host and card rows
        ' on the same column.
        req = req & " SELECT -1 As Hote_Id, Jet_Id, " & TypeHote.CJ & " As Hote_Elecom,"
        req = req & "  Null As Hote_Mode, 'Carte jetable' As Hote_Elenom, '' As Hote_Elepre, -1 as Regime_Id, '' as Hote_Carte2,"
        req = req & " '' As Division_Divcod, Jet_Cj As Hote_Carte, Null AS Hote_Carte_Codee, Etab_Nom, TSF_JetDistrib.Etab_Id, "
        req = req & " TSC_Tarif.Tarif_Num_Tarif, TSC_Tarif.Tarif_Lib, Tarif_Mnt As Prix_Montant"
        req = req & " FROM TSF_Jet "
        req = req & "   INNER JOIN TSF_JetDistrib ON TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id"
        req = req & "   INNER JOIN TSF_Etab ON TSF_Etab.Etab_Id = TSF_JetDistrib.Etab_Id "
        req = req & "   INNER JOIN TSC_Tarif ON TSF_Jet.Tarif_Id = TSC_Tarif.Tarif_Id "
        req = req & " WHERE Jet_Brule Is Null AND Jet_Purge Is Null"

        ' Gestion des résidants mais jouant le rôle de tickets remplacés
        req = req & " UNION "
        ' Replacement branch: a host can appear twice, once from the first branch with its own
        ' card and once here with CarteRemplace_Carte as Hote_Carte. The 'ticketRemplace' marker
        ' keeps the two apart in the TICKET_REMPLACEMENT search.
        req = req & " SELECT TSF_Hote.Hote_Id As Hote_Id, -1 As Jet_Id, Hote_Elecom,"
        req = req & "  Hote_Mode, Hote_Elenom, Hote_Elepre, Regime_Id, 'ticketRemplace' As Hote_Carte2,"
        req = req & "  Division_Divcod, CarteRemplace_Carte As Hote_Carte, Null AS Hote_CarteCodee, '' As Etab_Nom,  TSF_Hote.Etab_Id,"
        req = req & "  Null As Tarif_Num_Tarif, '' As Tarif_Lib, Null As Prix_Montant  "
        req = req & " FROM TSF_Hote"
        req = req & "   INNER JOIN TSF_CarteRemplace ON TSF_Hote.Hote_Id = TSF_CarteRemplace.Hote_Id"
        req = req & "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id"
        req = req & " WHERE CarteRemplace_Emploi Is Not Null And CarteRemplace_UtiliseAppli Is Null"

        ' The ORDER BY applies to the whole UNION result, so card rows, all named 'Carte jetable',
        ' sort together among the host names.
        req = req & " ORDER BY Hote_Elenom, Hote_Elepre"

        ds = New DataSet

        ' Any failure, whether reported by ExecuteSelect or thrown during it, leaves as a new
        ' Exception that carries only the message text.
        Try
            If Not BDD.ExecuteSelect(req, "Hote", ds) Then
                Throw New Exception(BDD.ErrorMessage)
            End If
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try

        Return ds

    End Function

    ''' <summary>
    ''' Décodage d'un passage (format BIO pour le lecteur PDA, carte à puce, tickets ...)
    ''' </summary>
    Public Shared Function GetNumCarteDecodee(ByVal row As DataRow) As String

        ' Delegates with AUCUN as a throwaway ByRef argument, so the caller gets the decoded
        ' number but not the detected card type.
        Return GetNumCarteDecodee(row, EnumTypeCarte.AUCUN)

    End Function

    ''' <summary>
    ''' Décodage d'un passage (format BIO pour le lecteur PDA, carte à puce, tickets ...)
    ''' </summary>
    Public Shared Function GetNumCarteDecodee(ByVal row As DataRow, ByRef typeCarte As EnumTypeCarte) As String

        'appel venant de reception Pda
        If row.Table.Columns.Contains("CarteBrute") Then

            Dim carteBrute As String
            Dim tickets As String
            Dim codeCarte As String
            Dim ticketRemplace As String

            ' Rows from the portable reader carry the raw read in CarteBrute. The cases are tried
            ' in order: prefixed biometric or remote reads, then all-digit reads, then any other
            ' text. Every return in this branch sets typeCarte first, and ReceptionPointage relies
            ' on that value to pick its matching rule.
            carteBrute = row("CarteBrute").ToString

            'biometrie ou telecommande
            If carteBrute.StartsWith("FFF") OrElse carteBrute.StartsWith("999") Then

                typeCarte = EnumTypeCarte.BIOMETRIE_TELECOMMANDE
                ' The three-character prefix is dropped. For example, a read of FFF12,345 returns
                ' 12,345, which ReceptionPointage splits on commas and tries number by number.
                Return carteBrute.Substring(3)

            End If

            ' The decoders fill tickets as an output; only whether it is empty is tested below.
            tickets = ""

            'test si carte 2 ou velrelia
            If Long.TryParse(carteBrute, 0) Then

                'test si carte velrelia
                typeCarte = EnumTypeCarte.VELRELIA

                ' Long.TryParse serves only as an all-digits test, and its parsed value is
                ' discarded. All-digit reads are first decoded as VELRELIA cards.
                codeCarte = VELRELIA.Passe.Codage.DecodageMultiple(carteBrute, tickets)

                ' A -1 code or an empty ticket string means the read is not a VELRELIA card. It is
                ' then tried as a replacement ticket, and "-1" is returned if that yields nothing.
                If codeCarte = "-1" OrElse tickets = "" Then

                    'decodage ticket remplacé
                    ticketRemplace = ""
                    VELRELIA.Passe.Codage.DecoderTicketRemplace(carteBrute, ticketRemplace)
                    typeCarte = EnumTypeCarte.TICKET_REMPLACEMENT
                    ' IIf evaluates both branches and returns Object, which the Return converts
                    ' back to String. An empty result becomes "-1", which ReceptionPointage then
                    ' looks up like any number below 65525.
                    Return IIf(ticketRemplace = "", "-1", ticketRemplace)

                Else
                    Return codeCarte
                End If

            Else

                ' Reads that are not all digits are treated as the second card type.
                ' DecodageMultiple is called with the True flag, and its result may be a
                ' comma-separated list, which ReceptionPointage turns into an IN list on
                ' Hote_Carte2.
                typeCarte = EnumTypeCarte.CARTE2

                Return VELRELIA.Passe.Codage.DecodageMultiple(carteBrute, True, tickets)

            End If

            'provenance autre qu hote
        Else
            ' Rows without CarteBrute return the Carte column as is, and typeCarte keeps whatever
            ' value the caller passed in.
            Return row("Carte").ToString
        End If

    End Function

    'teste si le passage existe deja sur portable grace au num de serie
    Friend Shared Function IsPassageExist(ByVal NumSerie As String) As Boolean
        ' ReceptionPointage uses this to skip a read whose serial number is already in
        ' TSC_Journal, whatever the acte or usage of that entry. NombreSql checks the serial
        ' first, so a non-integer value raises an exception instead of running the query. A query
        ' failure also raises, with the BDD error text.
        Dim req As String
        Dim dsPassageExist As DataSet

        req = "SELECT Journal_Id"
        req = req & "   FROM TSC_Journal "
        req = req & " WHERE Journal_Num_Serie = " & NombreSql(NumSerie)
        dsPassageExist = New DataSet

        If Not BDD.ExecuteSelect(req, "Journal", dsPassageExist, False) Then Throw New Exception(BDD.ErrorMessage)

        Return (dsPassageExist.Tables(0).Rows.Count > 0)
    End Function

    'verifie qu'une valeur inseree dans une requete est bien un nombre
    Private Shared Function NombreSql(ByVal valeur As String) As String
        ' Guards numeric values that are concatenated into SQL text. The value must parse under
        ' NumberStyles.Integer with the invariant culture. Surrounding spaces and a leading sign
        ' are accepted. Decimals, thousands separators, empty text and values beyond the Decimal
        ' range are rejected with an exception. The returned text is the normalised number: " 0042
        ' " becomes "42", and "-7" stays "-7".
        Dim nombre As Decimal

        If Not Decimal.TryParse(valeur, Globalization.NumberStyles.Integer, Globalization.CultureInfo.InvariantCulture, nombre) Then
            Throw New Exception("Valeur numérique invalide : " & valeur)
        End If

        Return nombre.ToString(Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Lance une préparation de repas ou affiche un message d'erreur en cas d'échec.
    ''' </summary>
    ''' <param name="NomFichier">Nom du fichier</param>
    Public Shared Sub PreparationRepas(ByVal NomFichier As String)

        Dim ds As DataSet
        Dim DsTable As DataSet
        Dim listTables As ListeTablesSelf
        ' Set once the user agrees to override a preparation that was never received. It switches
        ' the write below from an INSERT to an UPDATE of the pending row.
        Dim AncienneReception As Boolean = False
        Dim PercentTraitement As Decimal
        Dim DatePrepa As Date
        Dim req As String
        Dim strMessage As String

        ' Lancer mon sablier
        Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Sablier)

        ' Ouvrir la BDD
        If Not BDD.Open Then
            ' Every failure path jumps to ExitSub, which resets the progress bar, closes the base
            ' and restores the cursor. The transaction started further down is committed only
            ' inside WriteFile, so a jump before that call issues no commit.
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo ExitSub
        End If

        ' Vérifier si une préparation n'a pas déjà été faite
        req = "SELECT * "
        req = req & "FROM TSF_Preparation "
        req = req & "WHERE Preparation_Reception IS Null "
        ds = New DataSet
        If Not BDD.ExecuteSelect(req, "Preparation", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo ExitSub
        End If
        ' A TSF_Preparation row with a null Preparation_Reception means an earlier file was
        ' prepared but not yet received. Two Yes answers are required before going on, and a
        ' Divers event records the override.
        If ds.Tables(0).Rows.Count > 0 Then
            strMessage = "ATTENTION :" & vbCrLf
            strMessage = strMessage & "Vous voulez faire une préparation de repas" & vbCrLf
            strMessage = strMessage & "alors que le précédent repas n'a pas été réceptionné !" & vbCrLf & vbCrLf
            strMessage = strMessage & "Si vous continuez, vous ne pourrez plus réceptionner ce repas." & vbCrLf
            strMessage = strMessage & "Voulez-vous tout de même continuer ?"
            If MessageBox.Show(strMessage, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) <> DialogResult.Yes Then GoTo ExitSub

            strMessage = "Vous voulez donc IGNORER les données du précédent repas ?" & vbCrLf
            If MessageBox.Show(strMessage, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then GoTo ExitSub

            AncienneReception = True
            ' Ajouter l'evenement
            Evenement.SetEvenSoft(Acte.Divers, "Nouvelle préparation de repas alors que la précédente n'était pas réceptionnée.")
            ' Processes pending window messages once the dialogs close, before the long extraction
            ' starts.
            Application.DoEvents()
        End If

        ' Commencer la transaction
        If Not BDD.BeginTransaction Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo ExitSub
        End If

        ' Prepa de l'heure et date
        DatePrepa = Now

        ' DatePrepa is taken once, so the same instant is stored in TSF_Preparation, logged in the
        ' event and shown by WriteFile. With a pending preparation, every row still lacking a
        ' reception date is re-dated instead of a second pending row being added.
        If AncienneReception Then
            ' Mettre à jour la préparation existante
            req = "UPDATE TSF_Preparation SET "
            req = req & " Preparation_Date = " & DatePrepa.ToString.ToDateBDD
            req = req & " WHERE Preparation_Reception Is Null"
            If Not BDD.ExecuteUpdate(req) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo ExitSub
            End If
        Else
            ' Création d'une nouvelle preparation
            req = "INSERT INTO TSF_Preparation (Preparation_Id, Preparation_Date, Preparation_Reception) "
            req = req & "VALUES ("
            ' Preparation_Id comes from the database function NextId, and Preparation_Reception
            ' starts as Null. ReceptionRepas later stamps it for the Preparation_Id found in the
            ' returned file.
            req = req & "NextId('TSF_Preparation'), "
            req = req & DatePrepa.ToString.ToDateBDD & ", "
            req = req & "Null)"
            If Not BDD.ExecuteInsert(req) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo ExitSub
            End If
        End If

        ' Creer une liste contenant les tables à extraire
        listTables = New ListeTablesSelf

        ' All extracted tables go into this one DataSet, each under its own table name. WriteFile
        ' writes it as a single XML document.
        DsTable = New DataSet("PreparationRepas")

        ' Lire les valeurs contenues dans les tables
        Dim iTable As Integer
        ' Progress advances evenly per table, not per row. With 20 tables, each step adds 100 / 20
        ' = 5 points, whatever the table sizes. The table names come from ListeTablesSelf, and a
        ' name without a Case below is copied whole by SelectTable.
        For iTable = 0 To listTables.Count - 1

            ' Update ProgressBar
            PercentTraitement += 100 / listTables.Count
            fMain.ProgressBar.Position = PercentTraitement
            fMain.ProgressBar.LabelMessage = listTables(iTable)
            Select Case listTables.Item(iTable)

                ' Certaines tables demandant un traitement particulier ...
                Case "RSV_Passage"

                    ' Keeps only confirmed reservations for today or later in the restaurant
                    ' application, and only for current hosts: not deleted, exit date null or
                    ' after today, and division absent or not outgoing. Most cases below repeat
                    ' this host filter, so the exported tables refer to the same set of hosts.
                    req = "SELECT RSV_Passage.* "
                    req = req & "FROM RSV_Passage "
                    req = req & "	INNER JOIN TSF_Hote ON RSV_Passage.Hote_Id = TSF_Hote.Hote_Id "
                    req = req & "	LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
                    req = req & "WHERE RSV_Passage.Passage_Ok "
                    req = req & "	AND RSV_Passage.Passage_Reserv_Pour >= " & Now.ToShortDateString.ToDateBDD & " "
                    req = req & "	AND RSV_Passage.Appli_Id = " & Appli.Resto & " "
                    req = req & "	AND TSF_Hote.Hote_Supprime = False "
                    req = req & "	AND (TSF_Hote.Hote_Date_Sortie IS Null "
                    req = req & "		OR TSF_Hote.Hote_Date_Sortie > " & Now.ToShortDateString.ToDateBDD & ") "
                    req = req & "	AND (TSF_Hote.Division_Id IS Null "
                    req = req & "		OR TSF_Division.Division_Sortante = False) "

                    If Not BDD.ExecuteSelect(req, "RSV_Passage", DsTable) Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        GoTo ExitSub
                    End If

                Case "TSF_Opposition"

                    ' Keeps oppositions that end today or later, or have no end, in the restaurant
                    ' application, limited to the same current hosts.
                    req = "SELECT TSF_Opposition.* "
                    req = req & "FROM TSF_Opposition "
                    req = req & "	INNER JOIN TSF_Hote ON TSF_Opposition.Hote_Id = TSF_Hote.Hote_Id "
                    req = req & "	LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
                    req = req & "WHERE (TSF_Opposition.Opposition_Fin >= " & Now.ToShortDateString.ToDateBDD & " "
                    req = req & "		OR TSF_Opposition.Opposition_Fin IS Null) "
                    req = req & "	AND TSF_Opposition.Appli_Id = " & Appli.Resto & " "
                    req = req & "	AND TSF_Hote.Hote_Supprime = False "
                    req = req & "	AND (TSF_Hote.Hote_Date_Sortie IS Null "
                    req = req & "		OR TSF_Hote.Hote_Date_Sortie > " & Now.ToShortDateString.ToDateBDD & ") "
                    req = req & "	AND (TSF_Hote.Division_Id IS Null "
                    req = req & "		OR TSF_Division.Division_Sortante = False) "

                    If Not BDD.ExecuteSelect(req, "TSF_Opposition", DsTable) Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        GoTo ExitSub
                    End If

                Case "TSF_PlanningPresence"

                    ' The school year label is expected to start with the year, followed by a "/".
                    ' That year and the MoisDebutAnneeSco parameter give the first day of the
                    ' school year, and the last day is one year later minus one day. With the
                    ' parameter at 9, the range runs from 1 September of the start year to 31
                    ' August of the next.
                    Dim anneeScolaire As String = VELRELIA.Global.Data.GetAnneeScolaire(Now)
                    'on caste pour avoir l 'annee en entier
                    Dim an As Integer = anneeScolaire.Substring(0, anneeScolaire.IndexOf("/"))

                    'on calcul le debut de l'annee scolaire
                    Dim tsfPlanningDebutAnnee As New Date(an, Variables.ListParametre("MoisDebutAnneeSco").Parametre_Valeur, 1)
                    'on calcule la fin de l annee
                    Dim tsfPlanningFinAnnee As Date = tsfPlanningDebutAnnee.AddYears(1).AddDays(-1)

                    req = "SELECT TSF_PlanningPresence.* "
                    req = req & "FROM TSF_PlanningPresence "
                    req = req & "	INNER JOIN TSF_Hote ON TSF_PlanningPresence.Hote_Id = TSF_Hote.Hote_Id "
                    req = req & "	LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
                    req = req & "WHERE TSF_PlanningPresence.PlanningPresence_Date >= " & tsfPlanningDebutAnnee.ToShortDateString.ToDateBDD & " "
                    req = req & "	AND TSF_PlanningPresence.PlanningPresence_Date <= " & tsfPlanningFinAnnee.ToShortDateString.ToDateBDD & " "
                    req = req & "	AND TSF_Hote.Hote_Supprime = False "
                    req = req & "	AND (TSF_Hote.Hote_Date_Sortie IS Null "
                    req = req & "		OR TSF_Hote.Hote_Date_Sortie > " & Now.ToShortDateString.ToDateBDD & ") "
                    req = req & "	AND (TSF_Hote.Division_Id IS Null "
                    req = req & "		OR TSF_Division.Division_Sortante = False) "

                    If Not BDD.ExecuteSelect(req, "TSF_PlanningPresence", DsTable) Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        GoTo ExitSub
                    End If

                Case "TSF_Quota"

                    ' Quota rows must end today or later, or have no end. A row is kept when it
                    ' belongs to a disposable card that is neither burnt nor purged, or when its
                    ' host passes the current-host filter. Both joins are LEFT joins because a
                    ' quota row may refer to only one of the two.
                    req = "SELECT TSF_Quota.* "
                    req = req & "FROM TSF_Quota "
                    req = req & "	LEFT JOIN TSF_Jet ON TSF_Quota.Jet_Id = TSF_Jet.Jet_Id "
                    req = req & "	LEFT JOIN TSF_Hote ON TSF_Quota.Hote_Id = TSF_Hote.Hote_Id "
                    req = req & "	LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
                    req = req & "WHERE (TSF_Quota.Quota_Fin >= " & Now.ToShortDateString.ToDateBDD & " "
                    req = req & "		OR TSF_Quota.Quota_Fin IS Null) "
                    req = req & "	AND TSF_Quota.Appli_Id = " & Appli.Resto & " "
                    req = req & "	AND ((TSF_Quota.Jet_Id IS NOT Null "
                    req = req & "			AND TSF_Jet.Jet_Brule IS Null "
                    req = req & "			AND TSF_Jet.Jet_Purge IS Null) "
                    req = req & "		OR (TSF_Hote.Hote_Supprime = False "
                    req = req & "			AND (TSF_Hote.Hote_Date_Sortie IS Null "
                    req = req & "				OR TSF_Hote.Hote_Date_Sortie > " & Now.ToShortDateString.ToDateBDD & ") "
                    req = req & "			AND (TSF_Hote.Division_Id IS Null "
                    req = req & "				OR TSF_Division.Division_Sortante = False))) "

                    If Not BDD.ExecuteSelect(req, "TSF_Quota", DsTable) Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        GoTo ExitSub
                    End If

                Case "TSF_Jet"

                    ' Disposable cards are exported unless burnt or purged, the same condition as
                    ' the card branch of GetListeCjHotes, but without the tariff join.
                    req = "SELECT TSF_Jet.* "
                    req = req & "FROM TSF_Jet "
                    req = req & "WHERE TSF_Jet.Jet_Brule IS Null "
                    req = req & "	AND TSF_Jet.Jet_Purge IS Null "

                    If Not BDD.ExecuteSelect(req, "TSF_Jet", DsTable) Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        GoTo ExitSub
                    End If

                Case "TSF_Division"

                    ' Outgoing divisions are left out, in line with the host filter applied to the
                    ' host-linked tables.
                    req = "SELECT TSF_Division.* "
                    req = req & "FROM TSF_Division "
                    req = req & "WHERE TSF_Division.Division_Sortante = False "

                    If Not BDD.ExecuteSelect(req, "TSF_Division", DsTable) Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        GoTo ExitSub
                    End If

                Case "TSF_Hote"

                    ' The host table uses the same current-host filter, so host-linked tables
                    ' filtered this way find their host row in the file.
                    req = "SELECT TSF_Hote.* "
                    req = req & "FROM TSF_Hote "
                    req = req & "	LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
                    req = req & "WHERE TSF_Hote.Hote_Supprime = False "
                    req = req & "	AND (TSF_Hote.Hote_Date_Sortie IS Null "
                    req = req & "		OR TSF_Hote.Hote_Date_Sortie > " & Now.ToShortDateString.ToDateBDD & ") "
                    req = req & "	AND (TSF_Hote.Division_Id IS Null "
                    req = req & "		OR TSF_Division.Division_Sortante = False) "

                    If Not BDD.ExecuteSelect(req, "TSF_Hote", DsTable) Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        GoTo ExitSub
                    End If

                Case "TSC_Journal"

                    ' Two kinds of journal rows are exported. The first is successful entries
                    ' (Acte.Entree) by a host with a current or open-ended quota, or by a
                    ' disposable card. The second is rows on accounts assigned to application
                    ' codes 10, 12 or 11 that carry no Bfm_Id. Either kind must also belong to a
                    ' live disposable card or a current host, the same closing condition as
                    ' TSF_Quota.
                    req = "SELECT TSC_Journal.* "
                    req = req & "FROM TSC_Journal "
                    req = req & "	LEFT JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id "
                    req = req & "	LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
                    req = req & "	LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
                    req = req & "WHERE ((TSC_Journal.Journal_Passage_Ok "
                    req = req & "			AND TSC_Journal.Journal_Acte = " & Acte.Entree & " "
                    req = req & "			AND (TSC_Journal.Hote_Id IN ("
                    req = req & "				SELECT DISTINCT Hote_Id "
                    req = req & "				FROM TSF_Quota "
                    req = req & "				WHERE (Quota_Fin >= " & Now.ToShortDateString.ToDateBDD & " "
                    req = req & "					OR Quota_Fin IS Null)) "
                    req = req & "				OR TSC_Journal.Jet_Id IS NOT Null) "
                    req = req & "		)"
                    req = req & "		OR (TSC_Journal.Compte_Id IN ("
                    req = req & "			SELECT DISTINCT Compte_Id "
                    req = req & "			FROM TSC_CptAffect "
                    req = req & "			WHERE (CptAffect_Application = " & 10 & " "
                    req = req & "				OR CptAffect_Application = " & 12 & " "
                    req = req & "				OR CptAffect_Application = " & 11 & ") "
                    req = req & "			) "
                    req = req & "			AND TSC_Journal.Bfm_Id IS Null "
                    req = req & "		)) "
                    req = req & "	AND ((TSC_Journal.Jet_Id IS NOT Null "
                    req = req & "			AND TSF_Jet.Jet_Brule IS Null "
                    req = req & "			AND TSF_Jet.Jet_Purge IS Null) "
                    req = req & "		OR (TSF_Hote.Hote_Supprime = False "
                    req = req & "			AND (TSF_Hote.Hote_Date_Sortie IS Null "
                    req = req & "				OR TSF_Hote.Hote_Date_Sortie > " & Now.ToShortDateString.ToDateBDD & ") "
                    req = req & "			AND (TSF_Hote.Division_Id IS Null "
                    req = req & "				OR TSF_Division.Division_Sortante = False))) "

                    If Not BDD.ExecuteSelect(req, "TSC_Journal", DsTable) Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        GoTo ExitSub
                    End If

                Case "TSC_JournalResto"

                    ' Repeats the journal filter above through the join on Journal_Id, so each
                    ' exported TSC_JournalResto row has its TSC_Journal row in the file. A change
                    ' to one filter has to be copied to the other to keep them paired.
                    req = "SELECT TSC_JournalResto.* "
                    req = req & "FROM TSC_JournalResto "
                    req = req & "	INNER JOIN TSC_Journal ON TSC_JournalResto.Journal_Id = TSC_Journal.Journal_Id "
                    req = req & "	LEFT JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id "
                    req = req & "	LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
                    req = req & "	LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
                    req = req & "WHERE ((TSC_Journal.Journal_Passage_Ok "
                    req = req & "			AND TSC_Journal.Journal_Acte = " & Acte.Entree & " "
                    req = req & "			AND (TSC_Journal.Hote_Id IN ("
                    req = req & "				SELECT DISTINCT Hote_Id "
                    req = req & "				FROM TSF_Quota "
                    req = req & "				WHERE (Quota_Fin >= " & Now.ToShortDateString.ToDateBDD & " "
                    req = req & "					OR Quota_Fin IS Null)) "
                    req = req & "				OR TSC_Journal.Jet_Id IS NOT Null) "
                    req = req & "		)"
                    req = req & "		OR (TSC_Journal.Compte_Id IN ("
                    req = req & "			SELECT DISTINCT Compte_Id "
                    req = req & "			FROM TSC_CptAffect "
                    req = req & "			WHERE (CptAffect_Application = " & 10 & " "
                    req = req & "				OR CptAffect_Application = " & 12 & " "
                    req = req & "				OR CptAffect_Application = " & 11 & ") "
                    req = req & "			) "
                    req = req & "			AND TSC_Journal.Bfm_Id IS Null "
                    req = req & "		)) "
                    req = req & "	AND ((TSC_Journal.Jet_Id IS NOT Null "
                    req = req & "			AND TSF_Jet.Jet_Brule IS Null "
                    req = req & "			AND TSF_Jet.Jet_Purge IS Null) "
                    req = req & "		OR (TSF_Hote.Hote_Supprime = False "
                    req = req & "			AND (TSF_Hote.Hote_Date_Sortie IS Null "
                    req = req & "				OR TSF_Hote.Hote_Date_Sortie > " & Now.ToShortDateString.ToDateBDD & ") "
                    req = req & "			AND (TSF_Hote.Division_Id IS Null "
                    req = req & "				OR TSF_Division.Division_Sortante = False))) "

                    If Not BDD.ExecuteSelect(req, "TSC_JournalResto", DsTable) Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        GoTo ExitSub
                    End If

                Case "TSF_HoteInfos"

                    ' This table links to hosts through HoteInfos_Id instead of Hote_Id, so it
                    ' cannot share the generic case below.
                    req = "SELECT TSF_HoteInfos.* "
                    req = req & "FROM TSF_HoteInfos "
                    req = req & "	INNER JOIN TSF_Hote ON TSF_HoteInfos.HoteInfos_Id = TSF_Hote.HoteInfos_Id "
                    req = req & "	LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
                    req = req & "WHERE TSF_Hote.Hote_Supprime = False "
                    req = req & "	AND (TSF_Hote.Hote_Date_Sortie IS Null "
                    req = req & "		OR TSF_Hote.Hote_Date_Sortie > " & Now.ToShortDateString.ToDateBDD & ") "
                    req = req & "	AND (TSF_Hote.Division_Id IS Null "
                    req = req & "		OR TSF_Division.Division_Sortante = False) "

                    If Not BDD.ExecuteSelect(req, listTables(iTable), DsTable) Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        GoTo ExitSub
                    End If

                Case "AID_HoteAide", "TSC_HoteCompte", "TSC_HoteTarif", "TSC_HoteMajoration", "TSF_GroupeHote", "TSF_HoteDroitResto", "TSF_HoteMemo", "TSF_HotePrioritaireOccas", "TSF_HoteProfil", "TSF_Message", "TSC_Facture"

                    ' Generic case for tables that hold a Hote_Id column. The table name from the
                    ' list is placed in the SELECT, the FROM and the join, and the current-host
                    ' filter is applied. Adding a table to this Case list requires that column to
                    ' exist in it.
                    req = "SELECT " & listTables(iTable) & ".* "
                    req = req & "FROM " & listTables(iTable) & " "
                    req = req & "	INNER JOIN TSF_Hote ON " & listTables(iTable) & ".Hote_Id = TSF_Hote.Hote_Id "
                    req = req & "	LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
                    req = req & "WHERE TSF_Hote.Hote_Supprime = False "
                    req = req & "	AND (TSF_Hote.Hote_Date_Sortie IS Null "
                    req = req & "		OR TSF_Hote.Hote_Date_Sortie > " & Now.ToShortDateString.ToDateBDD & ") "
                    req = req & "	AND (TSF_Hote.Division_Id IS Null "
                    req = req & "		OR TSF_Division.Division_Sortante = False) "

                    If Not BDD.ExecuteSelect(req, listTables(iTable), DsTable) Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        GoTo ExitSub
                    End If


                Case "TSC_HoteCompteSolde"
                    ' Balances are kept only for accounts assigned to application codes 10, 12 or
                    ' 11, the same set used by the journal export, and only for current hosts.
                    req = "SELECT TSC_HoteCompteSolde.* "
                    req = req & "   FROM TSC_HoteCompteSolde "
                    req = req & " INNER JOIN TSF_Hote ON TSC_HoteCompteSolde.Hote_Id = TSF_Hote.Hote_Id"
                    req = req & "	LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
                    req = req & " WHERE Compte_Id IN ("
                    req = req & " SELECT DISTINCT Compte_Id "
                    req = req & "    FROM TSC_CptAffect "
                    req = req & " WHERE (CptAffect_Application = " & 10 & " "
                    req = req & "    OR CptAffect_Application = " & 12 & " "
                    req = req & "    OR CptAffect_Application = " & 11 & ") "
                    req = req & " )"
                    req = req & " AND TSF_Hote.Hote_Supprime = False "
                    req = req & " AND (TSF_Hote.Hote_Date_Sortie IS Null "
                    req = req & "	OR TSF_Hote.Hote_Date_Sortie > " & Now.ToShortDateString.ToDateBDD & ") "
                    req = req & " AND (TSF_Hote.Division_Id IS Null "
                    req = req & "	OR TSF_Division.Division_Sortante = False) "

                    If Not BDD.ExecuteSelect(req, listTables(iTable), DsTable) Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        GoTo ExitSub
                    End If

                    'carte en remplacement
                Case "TSF_CarteRemplace"

                    ' Replacement cards follow the current-host filter. GetListeCjHotes reads the
                    ' same table with its own conditions on CarteRemplace_Emploi and
                    ' CarteRemplace_UtiliseAppli.
                    req = "SELECT TSF_CarteRemplace.* "
                    req = req & "   FROM TSF_CarteRemplace"
                    req = req & "	INNER JOIN TSF_Hote ON TSF_CarteRemplace.Hote_Id = TSF_Hote.Hote_Id "
                    req = req & "	LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
                    req = req & " WHERE TSF_Hote.Hote_Supprime = False "
                    req = req & "	AND (TSF_Hote.Hote_Date_Sortie IS Null "
                    req = req & "		OR TSF_Hote.Hote_Date_Sortie > " & Now.ToShortDateString.ToDateBDD & ") "
                    req = req & "	AND (TSF_Hote.Division_Id IS Null "
                    req = req & "		OR TSF_Division.Division_Sortante = False) "

                    If Not BDD.ExecuteSelect(req, listTables(iTable), DsTable) Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        GoTo ExitSub
                    End If


                    ' Les autres tables
                Case Else

                    ' Any table not named above is exported in full through SelectTable, with no
                    ' host or date filter.
                    If Not BDD.SelectTable(listTables.Item(iTable), DsTable) Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        GoTo ExitSub
                    End If

            End Select

        Next

        ' Ecrire la table dans un fichier
        WriteFile(DsTable, NomFichier, DatePrepa)

' Reached after WriteFile or after any error. When an error jumped here, or WriteFile returned
' early, no commit has been issued for the transaction opened above. The progress position -1
' resets the bar.
ExitSub:

        ' Update ProgressBar
        fMain.ProgressBar.Position = -1

        ' FERMER LA BASE 
        If BDD.IsOpen Then BDD.Close()

        ' Fermer mon sablier
        Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Defaut)

    End Sub

    ''' <summary>
    ''' Reception du fichier CSV contenant les Passages
    ''' </summary>
    Public Shared Sub ReceptionRepas(ByVal NomFichier As Object)

        Dim req As String
        Dim dsFichier As DataSet
        Dim drTable As DataRow
        Dim dt As DataTable
        ' Texts shown to the user, such as the file extension refusal and the success message,
        ' come from the Message_TSResto resources through this manager.
        Dim RM As New ResourceManager("VELRELIA.Ressources.Message_TSResto", GetType(Ressources.Ressources).Assembly)
        Dim dtJet As Date
        Dim drHote As DataRow()
        Dim Hote As DataHote
        Dim dsHote As DataSet
        Dim HoteJet As DataHote
        Dim drHoteJet As DataRow()
        Dim dsHoteJet As DataSet
        Dim HoteAno As DataHote
        Dim dsHoteJetAno As DataSet
        Dim dsPassageExist As DataSet
        ' cptTotal counts the rows of the four processed tables and drives progress. cptHote,
        ' cptJet and cptAno count only rows actually saved, and they feed the closing summary.
        Dim cptTotal As Integer
        Dim cptHote As Integer
        Dim cptJet As Integer
        Dim cptAno As Integer
        Dim PercentTraitement As Decimal
        Dim [Resume] As String

        ' arreter la future erreur sinistre en cas de stopTraitement

        fMain.fSelf.StopAnnulation()


        ' Traitement ZIP ou XML
        If Path.GetExtension(NomFichier).ToLower <> ".zip" _
        AndAlso Path.GetExtension(NomFichier).ToLower <> ".xml" Then

            ' Only .zip and .xml names are accepted, compared without regard to case. Anything
            ' else ends the treatment at once through StopTraitement, before the cursor or the
            ' base are touched.
            MessageBox.Show(RM.GetString("PrepaRecepRepas.MsgBoxFileExtKo"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)

            fMain.fSelf.StopTraitement()
            Exit Sub

        End If

        ' Lancer mon sablier
        Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Sablier)

        ' Lire le fichier
        Try
            ' ReadFile returns Nothing when no XML with the same base name exists after copying or
            ' unzipping. That case ends silently at ExitSub, with no message.
            dsFichier = ReadFile(NomFichier)
            If dsFichier Is Nothing Then GoTo ExitSub
        Catch ex1 As Exception
            MessageBox.Show(ex1.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            GoTo ExitSub
        End Try

        ' The file is refused only when none of the four listed tables is present. A file holding
        ' any one of them goes on, and the loops below ignore tables with other names.
        Try
            ' Vérifier le fichier
            If dsFichier.Tables.IndexOf("Preparation") = -1 _
            AndAlso dsFichier.Tables.IndexOf("Passage") = -1 _
            AndAlso dsFichier.Tables.IndexOf("PassageCJ") = -1 _
            AndAlso dsFichier.Tables.IndexOf("Anomalie") = -1 Then

                MessageBox.Show(RM.GetString("PrepaRecepRepas.MsgBoxFichierKo"), Application.ProductName, MessageBoxButtons.OK)
                GoTo ExitSub

            End If

            ' Ouvrir la BDD
            If Not BDD.Open Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo ExitSub
            End If

            ' Commencer la transaction
            If Not BDD.BeginTransaction Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo ExitSub
            End If

            ' Lister les hôtes et cartes jetables de l'établissement
            req = "  SELECT Hote_Id, Null::Integer As Jet_Id, TSF_Hote.Etab_Id"
            req = req & " FROM TSF_Hote"
            req = req & "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id"
            req = req & " WHERE Not Hote_Supprime AND (TSF_Hote.Division_Id Is Null OR Not Division_Sortante) "
            req = req & " UNION "
            req = req & " SELECT Null::Integer As Hote_Id, Jet_Id, TSF_JetDistrib.Etab_Id"
            req = req & " FROM TSF_Jet"
            req = req & "   INNER JOIN TSF_JetDistrib ON TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id"
            req = req & " WHERE Jet_Active Is Not Null And Jet_Brule Is Null And Jet_Purge Is Null"

            ' dsHote lists what this database still accepts, each entry with its Etab_Id. It holds
            ' hosts that are not deleted, whose division is absent or not outgoing, and active
            ' disposable cards that are not burnt or purged. The Null::Integer casts give both
            ' UNION branches integer Hote_Id and Jet_Id columns, which the Select filters below
            ' compare with numbers.
            dsHote = New DataSet
            If Not BDD.ExecuteSelect(req, "Hote", dsHote, False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo ExitSub
            End If

            ' Initialiser les compteurs
            cptHote = 0
            cptJet = 0
            cptAno = 0
            cptTotal = 0
            PercentTraitement = 0

            ' Compter le nombre de lignes à traiter
            For Each dt In dsFichier.Tables

                ' This first pass only totals the rows, so that each processed row later adds 100
                ' / cptTotal percent; with 400 rows that is 0.25 per row. The division runs only
                ' inside row loops, and those have rows only when cptTotal is above zero.
                Select Case dt.TableName
                    Case "Preparation", "Passage", "PassageCJ", "PassageAnomalie"
                        cptTotal = cptTotal + dt.Rows.Count

                End Select

            Next

            ' Lire les valeurs contenues dans les tables
            For Each dt In dsFichier.Tables

                ' This second pass handles each table by name, in DataSet order. All writes share
                ' the one transaction committed after the loop, so any jump to ExitSub before the
                ' commit leaves every write of this reception uncommitted.
                Select Case dt.TableName
                    Case "Preparation"
                        ' La table des Preparations
                        For Each drTable In dt.Rows

                            ' A Preparation row closes the matching TSF_Preparation by stamping
                            ' the reception time, which stops PreparationRepas from warning about
                            ' a pending preparation. A row with a null Id only advances progress.
                            If Not IsDBNull(drTable.Item("Preparation_Id")) Then

                                ' Terminer la preparation

                                ' Chaîner le repas
                                dtJet = Now
                                req = "UPDATE TSF_Preparation "
                                req = req & "SET "
                                req = req & "	Preparation_Reception = " & dtJet.ToString.ToDateBDD & " "
                                req = req & "WHERE Preparation_Id = " & NombreSql(drTable.Item("Preparation_Id").ToString) & " "

                                If Not BDD.ExecuteUpdate(req, False) Then
                                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    GoTo ExitSub
                                End If

                                ' Ajouter une ligne dans la table des événements
                                Evenement.SetEvenSoft(Acte.Divers, "Réception de repas le " & dtJet.ToShortDateString & " à " & dtJet.ToShortTimeString)

                            End If

                            ' Update ProgressBar
                            PercentTraitement += 100 / cptTotal
                            ' The bar is redrawn only when the running percentage is more than one
                            ' point past the shown position, which limits repaints on large files.
                            ' At 0.25 per row, it moves about every fifth row.
                            If PercentTraitement > fMain.ProgressBar.Position + 1 Then
                                fMain.ProgressBar.Position = PercentTraitement
                                fMain.ProgressBar.LabelMessage = PercentTraitement.ToString("0.0") & "%"
                            End If

                        Next

                    Case "Passage"

                        ' La table des Passages
                        For Each drTable In dt.Rows

                            ' Conversion des données
                            Hote = GetData(drTable)

                            ' Filtrer les passages des hôtes de l'établissement
                            drHote = dsHote.Tables(0).Select("Hote_Id = " & Hote.Hote_Id)
                            ' A passage is saved only if its host is in dsHote; unknown hosts are
                            ' skipped silently but still count toward progress. Duplicates are
                            ' detected by serial number, Acte.Entree and the passage's usage, so
                            ' receiving the same file a second time adds nothing.
                            If drHote.Length > 0 Then

                                ' Rechercher les passages déjà valorisés dans la base
                                req = "SELECT * "
                                req = req & " FROM TSC_Journal "
                                req = req & " WHERE Journal_Num_Serie = " & NombreSql(Hote.NumSerie)
                                req = req & "	AND Journal_Acte = " & Acte.Entree
                                req = req & "	AND Journal_Usage = " & Hote.Usage

                                dsPassageExist = New DataSet
                                If Not BDD.ExecuteSelect(req, "Journal", dsPassageExist, False) Then
                                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    GoTo ExitSub
                                End If

                                ' Ajouter le passage s'il n'existe pas déjà dans la base
                                If dsPassageExist.Tables(0).Rows.Count = 0 Then

                                    ' The Etab_Id comes from the dsHote row, not from the file. A
                                    ' passage dated in a period that Journal.IsModifiable refuses
                                    ' stops the whole reception: the message is shown and ExitSub
                                    ' is reached without a commit.
                                    If Journal.IsModifiable(Hote.Date_Passage, CInt(drHote(0).Item("Etab_Id"))) Then

                                        Resto.SavePassageSelf(Hote.Hote_Id, Hote.Acte, Hote.Usage, Hote.Montant, Hote.Date_Passage, Hote.Hote_Mode, Hote.Regime_Id, Hote.NumBorne, Hote.Compte_Id4, Hote.Compte_Id7, Hote.Solde_Avant, Hote.Tarif_Num_Tarif, Hote.Tarif_Lib, Hote.Anomalie, Hote.Detail, False, Hote.NumSerie)
                                        cptHote = cptHote + 1

                                    Else
                                        MessageBox.Show("Il n'est pas possible d'ajouter des passages concernant une période clôturée." & vbCrLf & vbCrLf & "Annulation de la réception", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                        GoTo ExitSub
                                    End If

                                End If

                            End If

                            ' Update ProgressBar
                            PercentTraitement += 100 / cptTotal
                            If PercentTraitement > fMain.ProgressBar.Position + 1 Then
                                fMain.ProgressBar.Position = PercentTraitement
                                fMain.ProgressBar.LabelMessage = PercentTraitement.ToString("0.0") & "%"
                            End If

                        Next

                    Case "PassageCJ"

                        ' La table des PassagesCJ
                        For Each drTable In dt.Rows

                            ' Conversion des données
                            HoteJet = GetData(drTable)

                            ' Filtrer les passages des cartes jetables gérées par l'établissement
                            drHoteJet = dsHote.Tables(0).Select("Jet_Id = " & HoteJet.Jet_Id)
                            ' Follows the same steps as for hosts, keyed on Jet_Id. The save goes
                            ' through CarteJetable.SavePassage, which takes no host mode, regime
                            ' or balance.
                            If drHoteJet.Length > 0 Then

                                ' Rechercher les passages déjà valorisés dans la base
                                req = "SELECT * "
                                req = req & " FROM TSC_Journal "
                                req = req & " WHERE Journal_Num_Serie = " & NombreSql(HoteJet.NumSerie)
                                req = req & "	AND Journal_Acte = " & Acte.Entree
                                req = req & "	AND Journal_Usage = " & HoteJet.Usage
                                dsHoteJet = New DataSet
                                If Not BDD.ExecuteSelect(req, "Journal", dsHoteJet, False) Then
                                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    GoTo ExitSub
                                End If

                                ' Ajouter le passage s'il n'existe pas déjà dans la base
                                If dsHoteJet.Tables(0).Rows.Count = 0 Then

                                    If Journal.IsModifiable(HoteJet.Date_Passage, CInt(drHoteJet(0).Item("Etab_Id"))) Then

                                        CarteJetable.SavePassage(HoteJet.Jet_Id, HoteJet.Acte, HoteJet.Usage, HoteJet.Montant, HoteJet.Date_Passage, HoteJet.NumBorne, HoteJet.Compte_Id4, HoteJet.Compte_Id7, HoteJet.Detail, HoteJet.Tarif_Num_Tarif, HoteJet.Tarif_Lib, HoteJet.Anomalie, False, HoteJet.NumSerie)
                                        cptJet = cptJet + 1

                                    Else
                                        MessageBox.Show("Il n'est pas possible d'ajouter des passages concernant une période clôturée." & vbCrLf & vbCrLf & "Annulation de la réception", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                        GoTo ExitSub
                                    End If

                                End If

                            End If

                            ' Update ProgressBar
                            PercentTraitement += 100 / cptTotal
                            If PercentTraitement > fMain.ProgressBar.Position + 1 Then
                                fMain.ProgressBar.Position = PercentTraitement
                                fMain.ProgressBar.LabelMessage = PercentTraitement.ToString("0.0") & "%"
                            End If

                        Next

                    Case "PassageAnomalie"

                        ' La table des Passages en Anomalie
                        For Each drTable In dt.Rows

                            ' Conversion des données
                            HoteAno = GetData(drTable)

                            ' Filtrer les passages des hôtes de l'établissement
                            If dsHote.Tables(0).Select("Hote_Id = " & HoteAno.Hote_Id).Length > 0 Then

                                ' Rechercher les passages déjà valorisés dans la base
                                req = "SELECT * "
                                req = req & " FROM TSC_Journal "
                                req = req & " WHERE Journal_Num_Serie = " & NombreSql(HoteAno.NumSerie)
                                req = req & "	AND Journal_Acte = " & Acte.Entree
                                req = req & "	AND Journal_Usage = " & HoteAno.Usage

                                dsHoteJetAno = New DataSet
                                If Not BDD.ExecuteSelect(req, "Journal", dsHoteJetAno, False) Then
                                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    GoTo ExitSub
                                End If

                                ' Ajouter le passage s'il n'existe pas déjà dans la base
                                If dsHoteJetAno.Tables(0).Rows.Count = 0 Then

                                    Resto.SaveAnomalie(HoteAno.Hote_Id, HoteAno.Acte, HoteAno.Usage, HoteAno.Date_Passage, HoteAno.Hote_Mode, HoteAno.Regime_Id, HoteAno.NumBorne, HoteAno.Anomalie, False, HoteAno.NumSerie)
                                    cptAno = cptAno + 1

                                End If

                            End If

                            ' Update ProgressBar
                            PercentTraitement += 100 / cptTotal
                            If PercentTraitement > fMain.ProgressBar.Position + 1 Then
                                fMain.ProgressBar.Position = PercentTraitement
                                fMain.ProgressBar.LabelMessage = PercentTraitement.ToString("0.0") & "%"
                            End If

                        Next

                End Select

            Next

            ' Valider la transaction
            If Not BDD.CommitTransaction Then
                ' This commit is the single point where this reception's writes are kept. The
                ' summary is built only after it succeeds. When all three counters are zero, the
                ' message says the file may already have been received.
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo ExitSub
            End If

            ' Preparer le rapport
            [Resume] = vbCrLf & "Résumé : "
            If cptHote > 0 Then
                [Resume] = [Resume] & vbCrLf & "Passages d'hôtes ajoutés : " & cptHote
            End If
            If cptJet > 0 Then
                [Resume] = [Resume] & vbCrLf & "Passages de cartes jetables ajoutés : " & cptJet
            End If
            If cptAno > 0 Then
                [Resume] = [Resume] & vbCrLf & "Passages en anomalie ajoutés : " & cptAno
            End If
            If cptHote = 0 AndAlso cptJet = 0 AndAlso cptAno = 0 Then
                [Resume] = [Resume] & vbCrLf & "Aucun passage n'a été ajouté." & vbCrLf & "(ce fichier avait peut-être déjà été réceptionné)"
            End If

            MessageBox.Show(RM.GetString("PrepaRecepRepas.MsgBoxRecepRepasOK") & vbCrLf & [Resume], Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex2 As Exception
            ' Exceptions from any step, including NombreSql rejecting a serial number or a
            ' Preparation_Id, are shown here. Control then falls through to ExitSub like the other
            ' failure paths.
            MessageBox.Show(ex2.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

' Cleanup runs on every path except the early extension refusal. StopTraitement here pairs with
' the StopAnnulation called on entry.
ExitSub:

        ' Fermer la base
        If BDD.IsOpen Then BDD.Close()

        ' Fermer mon sablier
        Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Defaut)

        fMain.ProgressBar.Visible = False

        ' arreter la sinistre erreur
        fMain.fSelf.StopTraitement()

    End Sub

    ''' <summary>
    ''' Reception du fichier de sauvegarde de repas en mode dégradé
    ''' </summary>
    Public Shared Sub ReceptionRepasSecours(ByVal NomFichier As String, ByVal Usage As VELRELIA.Global.Usage, ByVal NumBorne As Integer)

        Dim req As String
        Dim dsFichier As DataSet
        Dim drTable As DataRow
        Dim RM As New ResourceManager("VELRELIA.Ressources.Message_TSResto", GetType(Ressources.Ressources).Assembly)
        Dim dsHote As DataSet
        Dim FicheRapport As VELRELIA.Forms.frmRapport
        Dim Compte_Id4 As Integer
        Dim Compte_Id7 As Integer
        Dim Tarif_Num_Tarif As Integer
        Dim Prix_Mont As Integer

        ' Traitement ZIP ou XML
        If Path.GetExtension(NomFichier).ToLower <> ".zip" _
        AndAlso Path.GetExtension(NomFichier).ToLower <> ".xml" Then

            MessageBox.Show(RM.GetString("PrepaRecepRepas.MsgBoxFileExtKo"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub

        End If

        ' Lancer mon sablier
        Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Sablier)

        ' Ouvrir la BDD
        If Not BDD.Open Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo ExitSub
        End If

        ' Lire le fichier
        dsFichier = New DataSet("ReceptionRepas")
        Try
            dsFichier = ReadFile(NomFichier)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo ExitSub
        End Try

        ' Suppression du contenu du rapport en memoire
        Variables.Rapport.Clear()

        ' Lister les passages
        For Each drTable In dsFichier.Tables(0).Rows

            ' Each row of the first table is one read with a numeric Carte value. A value below
            ' 65525 is a host card, looked up on Hote_Carte. From 65525 up, the value minus 65525
            ' is a disposable card number, so 65530 is looked up as Jet_Cj = 5.
            If CInt(drTable.Item("Carte")) < 65525 Then

                ' Cas d'un passage hôte

                ' Rechercher le N° de l'hôte
                req = "SELECT Hote_Id, Hote_EleCom, Hote_Mode, Hote_Elenom, Hote_Elepre, Etab_Id, Regime_Id "
                req = req & "FROM TSF_Hote "
                req = req & "WHERE Hote_Carte = " & CInt(drTable.Item("Carte")) & " "
                dsHote = New DataSet

                If Not BDD.ExecuteSelect(req, "Hote", dsHote) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If

                ' For a host found, its type and establishment give the account pair through
                ' Resto.GetCompteSelf. GetTarif sets the tariff number, label and price for the
                ' usage and reader number chosen by the caller. The balance argument is read
                ' before the save call runs. An unknown card is added to Variables.Rapport instead
                ' of stopping the loop.
                If dsHote.Tables(0).Rows.Count > 0 Then

                    Dim eleCom As TypeHote
                    Dim hoteId As Integer = CInt(dsHote.Tables(0).Rows(0).Item("Hote_Id"))
                    eleCom = CType(CInt(dsHote.Tables(0).Rows(0).Item("Hote_EleCom")), TypeHote)
                    Dim hoteMode As Mode = CType(CInt(dsHote.Tables(0).Rows(0).Item("Hote_Mode")), Mode)
                    Dim etabId As Integer = CInt(dsHote.Tables(0).Rows(0).Item("Etab_Id"))
                    Dim regimeId As Integer = VELRELIA.Conversion.Convert.ToInt(dsHote.Tables(0).Rows(0).Item("Regime_Id"))
                    Resto.GetCompteSelf(eleCom, etabId, Compte_Id4, Compte_Id7)

                    Dim Type_Repas As String = ""
                    VELRELIA.Global.Data.GetTarif(hoteId, Appli.Resto, Usage, NumBorne, Tarif_Num_Tarif, Type_Repas, Prix_Mont)
                    Resto.SavePassageSelf(hoteId, Acte.Entree, Usage, Prix_Mont, CDate(drTable.Item("DateHeure")), hoteMode, regimeId, NumBorne, Compte_Id4, Compte_Id7, Journal.GetSoldeCompte(Compte_Id4, hoteId), Tarif_Num_Tarif, Type_Repas, 0, "", False, drTable.Item("NumSerie"))

                Else
                    'on envoie la carte non reconnue
                    Variables.Rapport.Add(CStr(CInt(drTable.Item("Carte"))) & " " & RM.GetObject("PrepaRecepRepas.CarteNonValide"))

                End If

            Else

                ' Cas d'un passage cj
                Dim carteCj As Integer = CInt(drTable.Item("Carte")) - 65525

                ' Rechercher le N° de la CJ
                req = "SELECT TSF_Jet.Hote_Id, TSF_Jet.Jet_Id, TSC_Tarif.Tarif_Num_Tarif, TSC_Tarif.Tarif_Lib, Tarif_Mnt As Prix_Montant, TSF_JetDistrib.Etab_Id "
                req = req & " FROM TSF_Jet "
                req = req & "	INNER JOIN TSF_JetDistrib ON TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id "
                req = req & "	INNER JOIN TSC_Tarif ON TSF_Jet.Tarif_Id = TSC_Tarif.Tarif_Id "
                req = req & " WHERE TSF_Jet.Jet_Cj = " & carteCj & " "
                dsHote = New DataSet

                If Not BDD.ExecuteSelect(req, "Hote", dsHote) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If

                If dsHote.Tables(0).Rows.Count > 0 Then

                    ' A disposable card carries its own tariff from TSC_Tarif, so the price and
                    ' label come from the query rather than from GetTarif. The reader argument
                    ' passed to SavePassage is the constant 1, not NumBorne.
                    Dim jetId As Integer = CInt(dsHote.Tables(0).Rows(0).Item("Jet_Id"))
                    Dim etabId As Integer = CInt(dsHote.Tables(0).Rows(0).Item("Etab_Id"))
                    Dim tarifNumTarif As Integer = CInt(dsHote.Tables(0).Rows(0).Item("Tarif_Num_Tarif"))
                    Dim typeRepas As String = CStr(dsHote.Tables(0).Rows(0).Item("Tarif_Lib"))
                    Dim prix As Integer = CInt(dsHote.Tables(0).Rows(0).Item("Prix_Montant"))
                    Resto.GetCompteSelf(TypeHote.CJ, etabId, Compte_Id4, Compte_Id7)
                    CarteJetable.SavePassage(jetId, Acte.Entree, Usage, prix, CDate(drTable.Item("DateHeure")), 1, Compte_Id4, Compte_Id7, "", tarifNumTarif, typeRepas, 0, False, drTable.Item("NumSerie"))

                Else
                    Variables.Rapport.Add(CStr(CInt(drTable.Item("Carte"))) & " " & RM.GetString("PrepaRecepRepas.CarteNonValide"))

                End If

            End If

        Next

        ' The success line is appended after all rows, so the report lists the unknown cards first
        ' and frmRapport shows the whole list. This method makes no BeginTransaction or
        ' CommitTransaction call.
        Variables.Rapport.Add(RM.GetString("PrepaRecepRepas.MsgBoxRecepRepasOK"))

        FicheRapport = New VELRELIA.Forms.frmRapport
        FicheRapport.AfficheRapport(Variables.Rapport)

' Reached after the report or after an open or read failure; it closes the base and resets the
' cursor.
ExitSub:

        ' Fermer la base
        If BDD.IsOpen Then BDD.Close()

        ' Fermer mon sablier
        Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Defaut)

    End Sub


    ''' <summary>
    ''' Réception d'une ligne du fichier de sauvegarde repas
    ''' </summary>
    ''' <param name="Hote_Id">Le passage est celui d'un hote</param>
    ''' <param name="Jet_Id">Le passage est celui d'une carte jetable</param>
    ''' <param name="Usage">Usage du passage lu</param>
    ''' <remarks>sert a importer une ligne du fichier de sauvegarde repas</remarks>
    Public Shared Sub ReceptionRepasSecours(ByVal Hote_Id As Integer, ByVal Jet_Id As Integer, ByVal Usage As VELRELIA.Global.Usage, ByVal NumBorne As Integer, ByVal DateHeure As Date, ByVal NumSerie As String)

        ' Declaration
        Dim reqSelect As String
        Dim dsTable As DataSet
        Dim RM As New ResourceManager("VELRELIA.Ressources.Message_TSResto", GetType(Ressources.Ressources).Assembly)
        Dim Compte_Id4 As Integer
        Dim Compte_Id7 As Integer
        Dim Tarif_Num_Tarif As Integer
        Dim Prix_Mont As Integer

        Try
            ' Exactly one of the two Ids must identify the passage: Hote_Id above 0 with Jet_Id
            ' -1, or Jet_Id above 0 with Hote_Id -1. Any other combination, or an Id not found in
            ' the base, saves nothing, yet the success line is still added to Variables.Rapport.
            If Jet_Id = -1 AndAlso Hote_Id > 0 Then

                ' contraint OK si Hote existant dans la table hote
                reqSelect = "SELECT Hote_Id, Hote_EleCom, Hote_Mode, Hote_Elenom, Hote_Elepre, Etab_Id, Regime_Id"
                reqSelect = reqSelect & " FROM TSF_Hote"
                reqSelect = reqSelect & " WHERE Hote_Id = " & Hote_Id

                dsTable = New DataSet
                ' Unlike the file overload, query failures are thrown rather than shown, so the
                ' calling code decides how to report them.
                If Not BDD.ExecuteSelect(reqSelect, "Hote", dsTable, False) Then
                    Throw New Exception(BDD.ErrorMessage)
                End If

                If dsTable.Tables(0).Rows.Count > 0 Then

                    Dim EleCom As TypeHote
                    Dim hoteMode As Mode
                    EleCom = CType(CInt(dsTable.Tables(0).Rows(0).Item("Hote_EleCom")), TypeHote)
                    hoteMode = CType(CInt(dsTable.Tables(0).Rows(0).Item("Hote_Mode")), Mode)
                    Dim etabId As Integer = CInt(dsTable.Tables(0).Rows(0).Item("Etab_Id"))
                    Dim regimeId As Integer = VELRELIA.Conversion.Convert.ToInt(dsTable.Tables(0).Rows(0).Item("Regime_Id"))
                    Resto.GetCompteSelf(EleCom, etabId, Compte_Id4, Compte_Id7)

                    Dim Type_Repas As String = ""
                    VELRELIA.Global.Data.GetTarif(Hote_Id, Appli.Resto, Usage, NumBorne, Tarif_Num_Tarif, Type_Repas, Prix_Mont)
                    ' The detail text "Lecteur portable" and the caller's NumSerie go into the
                    ' journal. That serial is what IsPassageExist checks later to refuse a second
                    ' import, and a fiche event records the addition.
                    Resto.SavePassageSelf(Hote_Id, Acte.Entree, Usage, Prix_Mont, DateHeure, hoteMode, regimeId, NumBorne, Compte_Id4, Compte_Id7, Journal.GetSoldeCompte(Compte_Id4, Hote_Id), Tarif_Num_Tarif, Type_Repas, 0, "Lecteur portable", False, NumSerie)
                    Evenement.SetEvenFiche(Hote_Id, Acte.Entree, "Ajout d'un passage lecteur portable")

                End If

            ElseIf Jet_Id > 0 AndAlso Hote_Id = -1 Then

                ' contraint ok si jetid present dans table jet 
                reqSelect = "SELECT  TSF_Jet.Jet_Id, TSC_Tarif.Tarif_Num_Tarif, TSC_Tarif.Tarif_Lib, Tarif_Mnt As Prix_Montant, TSF_JetDistrib.Etab_Id "
                reqSelect = reqSelect & " FROM TSF_Jet "
                reqSelect = reqSelect & "	INNER JOIN TSF_JetDistrib ON TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id "
                reqSelect = reqSelect & "	INNER JOIN TSC_Tarif ON TSF_Jet.Tarif_Id = TSC_Tarif.Tarif_Id "
                reqSelect = reqSelect & " WHERE TSF_Jet.Jet_Id = " & Jet_Id

                dsTable = New DataSet
                If Not BDD.ExecuteSelect(reqSelect, "Hote", dsTable, False) Then
                    Throw New Exception(BDD.ErrorMessage)
                End If

                If dsTable.Tables(0).Rows.Count > 0 Then

                    Jet_Id = CInt(dsTable.Tables(0).Rows(0).Item("Jet_Id"))
                    Dim EtabId As Integer = CInt(dsTable.Tables(0).Rows(0).Item("Etab_Id"))
                    Dim tarifNumTarif As Integer = CInt(dsTable.Tables(0).Rows(0).Item("Tarif_Num_Tarif"))
                    Dim typeRepas As String = CStr(dsTable.Tables(0).Rows(0).Item("Tarif_Lib"))
                    Dim prix As Integer = CInt(dsTable.Tables(0).Rows(0).Item("Prix_Montant"))
                    ' The card uses the TypeHote.CJ account pair of its distributor's
                    ' establishment and the tariff stored with the card.
                    Resto.GetCompteSelf(TypeHote.CJ, EtabId, Compte_Id4, Compte_Id7)
                    CarteJetable.SavePassage(Jet_Id, Acte.Entree, Usage, prix, DateHeure, NumBorne, Compte_Id4, Compte_Id7, "Lecteur portable", tarifNumTarif, typeRepas, 0, False, NumSerie)

                End If

            End If

            Variables.Rapport.Add(RM.GetString("PrepaRecepRepas.MsgBoxRecepRepasOK"))

        Catch ex As Exception
            ' Only the message is carried into the new exception.
            Throw New Exception(ex.Message)

        End Try

    End Sub




    ''' <summary>
    ''' Reception du pointage des repas
    ''' </summary>
    ''' <returns>Retourne la liste des passages à importer ainsi que de nombre déja présent dans la bdd</returns>
    Public Shared Function ReceptionPointage(ByVal fileName As String, ByVal Borne As Integer, Optional ByVal progressBar As VELRELIA.ControlsLook.TS_StatusProgressBar = Nothing, Optional ByVal dateHeureForcee As Date = Nothing, Optional ByVal usageForce As VELRELIA.Global.Usage = CType(-1, VELRELIA.Global.Usage)) As Compteur

        ' Reads the pointing XML and processes its first table against a fresh GetListeCjHotes
        ' list. When the file has no table, res is never assigned, and the Compteur returned has
        ' all four counters at zero.
        Dim dsXml As DataSet = New DataSet
        Dim res As PrepaRecepRepas.Compteur

        dsXml.ReadXml(fileName)

        If dsXml.Tables.Count > 0 Then

            res = ReceptionPointage(GetListeCjHotes, dsXml.Tables(0), Borne, progressBar, dateHeureForcee, usageForce)

        End If

        Return res

    End Function

    ''' <summary>
    ''' Core of the pointing import: dsBdd is the GetListeCjHotes list and dtHote holds the read
    ''' rows. Each row is resolved to a host or a disposable card, checked, then saved. Saved rows
    ''' are removed from dtHote, so the caller is left with the rows that were not imported. A row
    ''' either arrives pre-resolved with a B_Select column or carries a card read to decode.
    ''' </summary>
    Public Shared Function ReceptionPointage(ByVal dsBdd As DataSet, ByVal dtHote As DataTable, ByVal Borne As Integer, Optional ByVal progressBar As VELRELIA.ControlsLook.TS_StatusProgressBar = Nothing, Optional ByVal dateHeureForcee As Date = Nothing, Optional ByVal usageForce As VELRELIA.Global.Usage = CType(-1, VELRELIA.Global.Usage)) As Compteur

        Dim percentTraitement As Decimal
        Dim compte As Compteur
        Dim hoteId, jetId, etabId As Integer
        Dim dtHeure As Date
        Dim drs As DataRow()
        Dim i As Integer
        Dim dr As DataRow
        Dim usage As VELRELIA.Global.Usage
        Dim listeNumCarte As List(Of String)
        Dim numCarteEnCours As String
        Dim carteDecodee As String
        Dim typeCarteDecodee As PrepaRecepRepas.EnumTypeCarte


        compte = New Compteur

        ' hoteId, jetId, etabId and drs are declared outside the loop, so they keep their values
        ' from one row to the next unless a branch below resets them.
        hoteId = -1
        jetId = -1
        etabId = -1
        drs = Nothing

        Dim totalLigne As Integer
        Dim typeRepas As String
        Dim compteId4, compteId7 As Integer
        Dim prixMontant, tarifNum As Integer

        totalLigne = dtHote.Rows.Count

        Try

            Try

                If progressBar IsNot Nothing Then
                    progressBar.Visible = True
                    progressBar.Position = 0
                    progressBar.Maximum = 100
                End If

                ' Rows are walked from last to first because saved rows are removed with
                ' Rows.Remove. Going backwards keeps the index of every row not yet visited valid.
                For i = dtHote.Rows.Count - 1 To 0 Step -1

                    'progression 
                    If progressBar IsNot Nothing Then
                        ' percentTraitement also goes into the message of any exception rethrown
                        ' below, to show how far the loop had got.
                        percentTraitement += 100 / totalLigne
                        progressBar.Position = percentTraitement
                    End If

                    dr = dtHote.Rows(i)

                    ' usage starts at 0 for each row, and a row whose usage stays 0 ends in
                    ' CptUsageInconnu.
                    usage = 0

                    ' Rows with B_Select set already carry their Hote_Id, Jet_Id and Etab_Id, and
                    ' a forced usage or date replaces the row's own. A usageForce of -1 means no
                    ' forced usage. A dateHeureForcee equal to Nothing, the default Date value,
                    ' means no forced date.
                    If dtHote.Columns.Contains("B_Select") AndAlso dr("B_Select") Then

                        hoteId = Integer.Parse(CStr(dr("Hote_Id")))
                        jetId = Integer.Parse(CStr(dr("Jet_Id")))
                        etabId = Integer.Parse(CStr(dr("Etab_Id")))

                        If usageForce <> -1 Then
                            usage = usageForce
                        Else
                            usage = Integer.Parse(CStr(dr("Usage")))
                        End If

                        If dateHeureForcee <> Nothing Then
                            dtHeure = dateHeureForcee
                        Else
                            dtHeure = Date.Parse(CStr(dr("DateHeure")))
                        End If

                        ' The matching list row is kept in drs because the save below reads
                        ' Hote_Elecom, Hote_Mode and Regime_Id, or the card tariff, from it.
                        If jetId = -1 AndAlso hoteId > -1 Then
                            drs = dsBdd.Tables(0).Select("Hote_Id = " & dr("Hote_Id"))
                        ElseIf jetId > -1 AndAlso hoteId = -1 Then
                            drs = dsBdd.Tables(0).Select("Jet_Id = " & dr("Jet_Id"))
                        End If

                    ElseIf Not dtHote.Columns.Contains("B_Select") Then

                        ' On lance le processus de decodage de la carte 
                        typeCarteDecodee = EnumTypeCarte.AUCUN
                        ' Raw reads are decoded first. The returned text may hold several numbers
                        ' separated by commas; the split drops empty entries.
                        carteDecodee = PrepaRecepRepas.GetNumCarteDecodee(dr, typeCarteDecodee)
                        'le champ contient l ensemble des cartes biometriques
                        listeNumCarte = New List(Of String)
                        listeNumCarte.AddRange(carteDecodee.Split(New Char() {","c}, StringSplitOptions.RemoveEmptyEntries))
                        'on exclus la carte 2 de la boucle
                        If typeCarteDecodee <> EnumTypeCarte.CARTE2 Then
                            'boucle sur chaque carte si decodage multiple (biometrie)
                            'on s arrete au premier trouvé
                            For Each numCarteEnCours In listeNumCarte

                                carteDecodee = numCarteEnCours

                                ' A number below 65525 is a host card, searched among rows with a
                                ' real Hote_Id. From 65525 up, a replacement ticket is searched as
                                ' is among the 'ticketRemplace' rows. Any other read is a
                                ' disposable card, searched as the number minus 65525, so 65530
                                ' matches Hote_Carte 5 on a card row. The first number that yields
                                ' a match ends the loop.
                                If CInt(carteDecodee) < 65525 Then
                                    drs = dsBdd.Tables(0).Select("Hote_Id <> " & "-1" & " AND Hote_Carte = " & carteDecodee)
                                Else
                                    If typeCarteDecodee = EnumTypeCarte.TICKET_REMPLACEMENT Then
                                        drs = dsBdd.Tables(0).Select("Hote_Carte2 = 'ticketRemplace' AND Hote_Carte = " & carteDecodee)
                                    Else
                                        drs = dsBdd.Tables(0).Select("Jet_Id <> " & "-1" & " AND Hote_Carte = " & CInt(carteDecodee) - 65525)
                                    End If
                                End If
                                If drs.Length > 0 Then Exit For
                            Next

                        Else

                            ' For the second card type, the whole list goes into one IN clause on
                            ' Hote_Carte2 among host rows: a decoded value of A1,B2 becomes IN
                            ' ('A1','B2').
                            carteDecodee = carteDecodee.Replace(",", "','")
                            drs = dsBdd.Tables(0).Select("Jet_Id = " & "-1" & " AND Hote_Carte2 IN ('" + carteDecodee + "')")
                        End If

                        ' controle d'unicite de la recherche
                        If drs.Length = 1 Then
                            ' Only a single match is accepted; no match or several matches set
                            ' both Ids to -1, and the row counts as unknown. The usage comes from
                            ' Resto.GetRepas for the read time unless a usage is forced.
                            If dateHeureForcee <> Nothing Then
                                dtHeure = dateHeureForcee
                            Else
                                dtHeure = Date.Parse(CStr(dr("DateHeure")))
                            End If
                            If usageForce <> -1 Then
                                usage = usageForce
                            Else
                                usage = Resto.GetRepas(Appli.Resto, dtHeure)
                            End If
                            ' Etab_Id, Hote_Id and Jet_Id are taken from the matched list row,
                            ' where GetListeCjHotes puts -1 in exactly one of the two Ids.
                            etabId = Integer.Parse(CStr(drs(0)("Etab_Id")))
                            hoteId = Integer.Parse(CStr(drs(0)("Hote_Id")))
                            jetId = Integer.Parse(CStr(drs(0)("Jet_Id")))
                        Else
                            hoteId = -1
                            jetId = -1
                        End If

                    End If

                    ' The checks run in this order, so a row is counted at most once: unknown
                    ' card, serial number already journaled, usage 0, then insertion when the read
                    ' time is on or after the establishment's last BFM date. A row dated earlier
                    ' is neither counted nor removed.
                    If hoteId = -1 AndAlso jetId = -1 Then

                        compte.CptInconnu += 1

                    ElseIf IsPassageExist(dr("NumSerie").ToString) Then

                        compte.CptExist += 1

                    ElseIf usage = 0 Then

                        compte.CptUsageInconnu += 1

                    ElseIf dtHeure >= VELRELIA.Global.Data.GetLastDateBFM(etabId) Then
                        ' tarifNum, typeRepas and prixMontant are reset for each row, so a value
                        ' from the previous row cannot carry into this save.
                        tarifNum = 0
                        typeRepas = ""
                        prixMontant = 0
                        If jetId = -1 AndAlso hoteId > 0 Then

                            ' A host read takes its account pair from the host's type and
                            ' establishment, and its tariff from GetTarif for the usage and Borne.
                            ' The balance of the first account is read before the save, and a
                            ' fiche event records the addition.
                            Resto.GetCompteSelf(CInt(drs(0).Item("Hote_Elecom")), etabId, compteId4, compteId7)

                            VELRELIA.Global.Data.GetTarif(hoteId, Appli.Resto, usage, Borne, tarifNum, typeRepas, prixMontant)

                            Resto.SavePassageSelf(hoteId, Acte.Entree, usage, prixMontant, dtHeure, CInt(drs(0).Item("Hote_Mode")), CInt(drs(0).Item("Regime_Id")), Borne, compteId4, compteId7, Journal.GetSoldeCompte(compteId4, hoteId), tarifNum, typeRepas, 0, "Lecteur portable", False, dr("NumSerie").ToString)
                            Evenement.SetEvenFiche(hoteId, Acte.Entree, "Ajout d'un passage lecteur portable")

                        ElseIf jetId > 0 AndAlso hoteId = -1 Then

                            ' A card read takes the tariff number, label and price directly from
                            ' the matching GetListeCjHotes row.
                            tarifNum = Integer.Parse(CStr(drs(0)("Tarif_Num_Tarif")))
                            typeRepas = drs(0)("Tarif_Lib").ToString
                            prixMontant = Integer.Parse(CStr(drs(0)("Prix_Montant")))

                            Resto.GetCompteSelf(TypeHote.CJ, etabId, compteId4, compteId7)

                            CarteJetable.SavePassage(jetId, Acte.Entree, usage, prixMontant, dtHeure, Borne, compteId4, compteId7, "Lecteur portable", tarifNum.ToString, typeRepas, 0, False, dr("NumSerie").ToString)

                        End If

                        ' Removing the row here works only because the loop runs backwards. The
                        ' removal is also what tells the caller which rows were imported.
                        dtHote.Rows.Remove(dr)

                        compte.CptInsert += 1

                    End If

                Next
            Catch ex As Exception
                ' The new exception keeps the original message plus the progress value, and passes
                ' on the original's InnerException rather than the original exception itself.
                Throw New Exception(ex.Message & " " & percentTraitement, ex.InnerException)
            End Try

        Finally
            ' Finally hides the progress bar whether the loop ended or threw.
            If progressBar IsNot Nothing Then progressBar.Visible = False
        End Try

        Return compte

    End Function

    ''' <summary>
    ''' Maps a file row to DataHote by column name, reading a field only when its column exists, so
    ''' the Passage, PassageCJ and PassageAnomalie tables can share this method. Where two spellings
    ''' exist, the first one tested wins: Prix_Montant over Montant, Tarif_Num_Tarif over Num_Tarif,
    ''' Tarif_Lib over Lib_Tarif. Null values are replaced according to the RetourDbNull option
    ''' passed to SiDbNull.
    ''' </summary>
    Private Shared Function GetData(ByVal row As DataRow) As DataHote

        Dim res As DataHote

        If row.Table.Columns.Contains("Hote_Id") Then
            res.Hote_Id = SiDbNull(row("Hote_Id"), RetourDbNull.Zero)
        End If

        If row.Table.Columns.Contains("Jet_Id") Then
            res.Jet_Id = SiDbNull(row("Jet_Id"), RetourDbNull.Zero)
        End If

        If row.Table.Columns.Contains("Acte") Then
            res.Acte = SiDbNull(row("Acte"), RetourDbNull.Zero)
        End If

        If row.Table.Columns.Contains("Usage") Then
            res.Usage = SiDbNull(row("Usage"), RetourDbNull.Zero)
        End If

        If row.Table.Columns.Contains("Prix_Montant") Then
            res.Montant = SiDbNull(row("Prix_Montant"), RetourDbNull.Zero)
        ElseIf row.Table.Columns.Contains("Montant") Then
            res.Montant = SiDbNull(row("Montant"), RetourDbNull.Zero)
        End If

        If row.Table.Columns.Contains("Date_Passage") Then
            res.Date_Passage = SiDbNull(row("Date_Passage"), RetourDbNull.DateMin)
        End If

        If row.Table.Columns.Contains("Hote_Mode") Then
            res.Hote_Mode = SiDbNull(row("Hote_Mode"), RetourDbNull.Zero)
        End If

        If row.Table.Columns.Contains("Regime_Id") Then
            res.Regime_Id = SiDbNull(row("Regime_Id"), RetourDbNull.Zero)
        End If

        ' File column names differ from the structure fields here: Num_Borne feeds NumBorne, and
        ' further down Solde feeds Solde_Avant.
        If row.Table.Columns.Contains("Num_Borne") Then
            res.NumBorne = SiDbNull(row("Num_Borne"), RetourDbNull.Zero)
        End If

        If row.Table.Columns.Contains("Compte_Id4") Then
            res.Compte_Id4 = SiDbNull(row("Compte_Id4"), RetourDbNull.Zero)
        End If

        If row.Table.Columns.Contains("Compte_Id7") Then
            res.Compte_Id7 = SiDbNull(row("Compte_Id7"), RetourDbNull.Zero)
        End If

        If row.Table.Columns.Contains("Solde") Then
            res.Solde_Avant = SiDbNull(row("Solde"), RetourDbNull.Zero)
        End If

        If row.Table.Columns.Contains("Tarif_Num_Tarif") Then
            res.Tarif_Num_Tarif = SiDbNull(row("Tarif_Num_Tarif"), RetourDbNull.Zero)
        ElseIf row.Table.Columns.Contains("Num_Tarif") Then
            res.Tarif_Num_Tarif = SiDbNull(row("Num_Tarif"), RetourDbNull.Zero)
        End If

        If row.Table.Columns.Contains("Tarif_Lib") Then
            res.Tarif_Lib = SiDbNull(row("Tarif_Lib"), RetourDbNull.Vide)
        ElseIf row.Table.Columns.Contains("Lib_Tarif") Then
            res.Tarif_Lib = SiDbNull(row("Lib_Tarif"), RetourDbNull.Vide)
        End If

        If row.Table.Columns.Contains("Anomalie") Then
            res.Anomalie = SiDbNull(row("Anomalie"), RetourDbNull.Zero)
        End If

        If row.Table.Columns.Contains("Detail") Then
            res.Detail = SiDbNull(row("Detail"), RetourDbNull.Vide)
        End If

        If row.Table.Columns.Contains("NumSerie") Then
            res.NumSerie = SiDbNull(row("NumSerie"), RetourDbNull.Vide)
        End If

        Return res

    End Function

    ''' <summary>
    ''' Brings a received file into the application's Temp folder and loads it. The source is copied
    ''' there, overwriting an older copy, unless it already sits in that folder. A zip is extracted
    ''' after any stale XML with the same base name is deleted. The method then expects an XML named
    ''' after the file; if none exists, it returns Nothing.
    ''' </summary>
    Private Shared Function ReadFile(ByVal File As String) As DataSet

        Dim dsRet As DataSet
        Dim DirOut As String
        Dim FileName As String
        Dim FileExt As String
        Dim DirOrigine As String

        ' Créer le DataSet
        dsRet = New DataSet("ReceptionRepas")

        ' Le dossier d'extraction temporaire
        DirOut = Variables.AppDir & "\Temp\"

        ' Initialiser les noms
        FileName = Path.GetFileNameWithoutExtension(File)
        FileExt = Path.GetExtension(File)
        DirOrigine = Path.GetDirectoryName(File)
        ' A trailing backslash is added only when missing, so the folder compares equal to DirOut,
        ' without regard to case, whether or not the path ended with one.
        DirOrigine = DirOrigine & IIf(DirOrigine.EndsWith("\"), "", "\")

        ' Créer le dossier de destination
        If Not Directory.Exists(DirOut) Then
            Directory.CreateDirectory(DirOut)
        End If

        ' Copier le fichier source dans le dossier temporaire
        If Not DirOut.ToUpper.Equals(DirOrigine.ToUpper) Then
            System.IO.File.Copy(DirOrigine & FileName & FileExt, DirOut & FileName & FileExt, True)
        End If

        ' Dézipper si le fichier est un Zip
        If FileExt.ToLower = ".zip" Then

            If System.IO.File.Exists(DirOut & FileName & ".xml") Then
                System.IO.File.Delete(DirOut & FileName & ".xml")
            End If

            ' The archive is extracted with an empty second argument, and the XML is then looked
            ' for in DirOut under the zip's base name.
            Dim Zip As New VELRELIA.IO.ZIP
            Zip.UnzipFile(DirOut & FileName & ".zip", "")

        End If

        ' Charger le fichier XML
        If System.IO.File.Exists(DirOut & FileName & ".xml") Then
            dsRet.ReadXml(DirOut & FileName & ".xml")
        Else
            Return Nothing
        End If

        ' Retourner le DataSet
        Return dsRet

    End Function

    ''' <summary>
    ''' Final step of PreparationRepas and the place where its transaction is committed. It writes
    ''' the DataSet with its schema to Temp as XML and zips it when the target name ends in .zip. It
    ''' then copies the file to the target folder or sends it by FTP, depending on configuration.
    ''' Only when all of that succeeds does it commit, log the event and confirm; any failure shows
    ''' a message and returns without a commit.
    ''' </summary>
    Private Shared Sub WriteFile(ByVal ds As DataSet, ByVal File As String, ByVal DatePrepa As Date)

        Dim RM As New ResourceManager("VELRELIA.Ressources.Message_TSResto", GetType(Ressources.Ressources).Assembly)
        Dim DirOut As String
        Dim FileExt As String
        Dim FileName As String
        Dim Zip As VELRELIA.IO.ZIP
        Dim DirDestination As String
        Dim Ftp As VELRELIA.Web.FTP_Progress
        Dim user As String
        Dim pwd As String
        Dim hote As String

        Try

            ' Update ProgressBar
            fMain.ProgressBar.LabelMessage = "Génération du fichier repas..."

            ' Creation de l'arborescence
            DirOut = Variables.AppDir & "\Temp\"

            ' Créer le nom du fichier sans extension
            FileName = Path.GetFileNameWithoutExtension(File)
            ' Créer l'extension
            FileExt = Path.GetExtension(File)

            ' Créer le dossier de destination
            If Not Directory.Exists(DirOut) Then
                Directory.CreateDirectory(DirOut)
            End If

            ' Supprimer les anciens fichiers XML & Zip
            If System.IO.File.Exists(DirOut & FileName & ".xml") Then
                System.IO.File.Delete(DirOut & FileName & ".xml")
            End If

            ' WriteSchema stores column types alongside the data, so ReadXml on the receiving side
            ' rebuilds typed columns.
            ds.WriteXml(DirOut & FileName & ".xml", XmlWriteMode.WriteSchema)

            ' Terminer la table et la conserver dans un fichier XML
            If FileExt.ToLower Like ".zip" Then

                ' Update ProgressBar
                fMain.ProgressBar.LabelMessage = "Compression des données..."


                If System.IO.File.Exists(DirOut & FileName & ".zip") Then
                    System.IO.File.Delete(DirOut & FileName & ".zip")
                End If

                ' Compression du fichier
                Zip = New VELRELIA.IO.ZIP
                Zip.ZipFile(DirOut & FileName & ".xml", DirOut & FileName & ".zip")

            End If

            ' voir si option de transfert pour la preparation 
            If Variables.ConfigTS.Value("bPreparationReceptionUSB", False) Then

                ' Copier le fichier sur support externe
                DirDestination = Path.GetDirectoryName(File)
                ' The copy option is checked before FTP, so when both options are set only the
                ' copy happens; with neither set, the file stays in Temp. The file copied is the
                ' one with the target's own extension, either the zip or the XML written above,
                ' and the copy is skipped when the target folder is Temp itself.
                DirDestination = DirDestination & IIf(DirDestination.EndsWith("\"), "", "\")

                If Not DirOut.ToUpper.Equals(DirDestination.ToUpper) Then
                    System.IO.File.Copy(DirOut & FileName & FileExt, DirDestination & FileName & FileExt, True)
                End If

                ' transfert par FTP
            ElseIf Variables.ConfigTS.Value("bPreparationReceptionFTP", False) Then

                Ftp = New VELRELIA.Web.FTP_Progress

                ' Update ProgressBar
                fMain.ProgressBar.LabelMessage = "Envoi sur le serveur FTP..."

                Try

                    ' Connexion à un Serveur Ftp
                    hote = Variables.ConfigTS.Value("sPreparationReceptionFtpUrl", "")
                    ' The URL gets a trailing slash if it lacks one, and the file keeps its base
                    ' name and extension on the server. Only ERREUR_PARAMETRES is turned into an
                    ' error; an extension error, a cancel and a success all go on to the commit.
                    hote = hote & IIf(hote.EndsWith("/"), "", "/")

                    user = Variables.ConfigTS.Value("sPreparationReceptionFtpLogin", "")
                    pwd = Variables.ConfigTS.Value("sPreparationReceptionFtpPwd", "")

                    Select Case Ftp.EnvoyerFichier(DirOut & FileName & FileExt, hote & FileName & FileExt, user, pwd)
                        Case VELRELIA.Web.FTP_Progress.RETOUR_FTP.ERREUR_EXTENSION
                            ' rien a faire
                        Case VELRELIA.Web.FTP_Progress.RETOUR_FTP.ERREUR_PARAMETRES
                            Throw New Exception("Erreur : " & Ftp.GetDerniereErreur)
                        Case VELRELIA.Web.FTP_Progress.RETOUR_FTP.OK
                            ' rien a faire
                        Case VELRELIA.Web.FTP_Progress.RETOUR_FTP.ANNULE
                            ' rien a faire

                    End Select

                Catch ex As Exception
                    ' Only the message is carried to the outer handler, which shows it and skips
                    ' the commit.
                    Throw New Exception(ex.Message)

                End Try

            End If

        Catch ex As Exception
            ' Any error in writing, zipping or delivery lands here and returns before the commit,
            ' so the TSF_Preparation change made by PreparationRepas is not committed.
            MessageBox.Show("La préparation de repas a été interrompue." & vbCrLf & vbCrLf & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        ' Enregistrer le repas dans la BDD
        If Not BDD.CommitTransaction Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Ajouter une ligne dans la table des événements
        Evenement.SetEvenSoft(Acte.Divers, "Préparation de repas le " & DatePrepa.ToShortDateString & " à " & DatePrepa.ToShortTimeString)

        ' The event and this message are reached only after a successful commit, and both use the
        ' DatePrepa captured in PreparationRepas.
        MessageBox.Show(RM.GetString("PrepaRecepRepas.MsgBoxPrepaRepasOK") & vbCrLf & vbCrLf & "Fichier : " & File, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

End Class
