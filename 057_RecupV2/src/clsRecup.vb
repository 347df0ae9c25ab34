Option Explicit On 

Imports VELRELIA.Affichage.Affichage
Imports VELRELIA.Database
Imports VELRELIA.Global
Imports VELRELIA.IO

''' <summary>
'''  Classe de regroupement des méthodes de récupération.
''' </summary>
Public Class clsRecup

    ' Déclaration des variables
    Private TsMdb As New BddOleDb
    Private _AdresseIp As String
    Private _Cancel As Boolean
    Private _CheminMdb As String = ""
    Private _DataTablePassage As DataTable
    Private _Port As Integer

    ' Déclaration des événements renvoyés par la classe
    Public Event Progress(ByVal Value As Integer)
    Public Event JourChange(ByVal Index As Integer, ByVal ColIndex As Integer)

    ''' <summary>
    '''  Adresse Ip du serveur Toshiba Spatial
    ''' </summary>
    Public Property AdresseIp() As String
        Get
            Return _AdresseIp
        End Get
        Set(ByVal Value As String)
            _AdresseIp = Value
        End Set
    End Property


    ''' <summary>
    '''  Flag d'avortement du processus
    ''' </summary>
    Public Property Cancel() As Boolean
        Get
            Return _Cancel
        End Get
        Set(ByVal Value As Boolean)
            _Cancel = Value
        End Set
    End Property


    ''' <summary>
    '''  Chemin du fichier Mdb (empla du serveur Toshiba Spatial)
    ''' </summary>
    Public Property CheminMdb() As String
        Get
            If _CheminMdb = "" Then
                ' If the registry value is missing, C:\Incbw is used.
                _CheminMdb = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\LorbeVo\INIT", "Chemin Reseau", "C:\Incbw")
            End If
            ' A path without an extension is treated as a folder. For example, C:\Incbw becomes
            ' C:\Incbw\LorbeVo.mdb.
            If System.IO.Path.GetExtension(_CheminMdb) = "" Then
                ' An empty path returns early and leaves the connection string as it was.
                If _CheminMdb = "" Then Return ""
                _CheminMdb &= IIf(_CheminMdb.EndsWith("\"), "", "\")
                _CheminMdb &= "LorbeVo.mdb"
            End If
            ' Every read of the property rebuilds the connection string, so TsMdb follows the
            ' resolved path.
            InitConnectionString()
            Return _CheminMdb
        End Get
        Set(ByVal Value As String)
            _CheminMdb = Value
            InitConnectionString()
        End Set
    End Property


    ''' <summary>
    '''  Table des passages
    ''' </summary>
    Public Property DataTablePassage() As DataTable
        Get
            Return _DataTablePassage
        End Get
        Set(ByVal Value As DataTable)
            _DataTablePassage = Value
        End Set
    End Property


    ''' <summary>
    '''  Port de communication Toshiba Spatial
    ''' </summary>
    Public Property Port() As Integer
        Get
            Return _Port
        End Get
        Set(ByVal Value As Integer)
            _Port = Value
        End Set
    End Property


    ''' <summary>
    '''  Retourne la liste des passages Ts 2.8 entre 2 dates
    ''' </summary>
    Public Function GetPassages(ByVal dtDebut As Date, ByVal dtFin As Date) As DataTable

        Try
            Cursor.Current = Curseur(Curseurs.Attendre)

            Dim sSQL As String = ""
            Dim DS As New DataSet

            ' DateDiff by month counts calendar-month boundaries, so the loop covers the first
            ' month, the last month and every month between. iNbMois is 0 when both dates fall in
            ' the same month.
            Dim iNbMois As Integer = DateDiff(DateInterval.Month, dtDebut, dtFin)
            Dim mois As Date
            Dim sHisto As String
            For i As Integer = 0 To iNbMois
                mois = dtDebut.AddMonths(i)
                ' Each month has its own history table, named from the month number without a
                ' leading zero and the two-digit year. GetPassagesV2 must build the same name.
                sHisto = "TabHisto" & mois.ToString("Myy")

                ' S'assurer que la table existe
                If TsMdb.ExecuteCommand("SELECT TOP 1 * FROM " & sHisto) Then

                    If sSQL <> "" Then sSQL &= " UNION "
                    ' The column order JOURS, pdj, dej, din, IndexPassage matters. Import reads
                    ' the meals by position 1 to 3, and GetUsage maps those positions to
                    ' breakfast, lunch and dinner.
                    sSQL &= "SELECT JOURS, "
                    ' PDJ
                    sSQL &= " (SELECT Count(NUMPASSAGE)"
                    sSQL &= "   FROM " & sHisto & " As TabPdj"
                    ' HEURE is an HHmmss string compared as text. Breakfast is before 100000,
                    ' lunch runs from 100000 to before 160000, and dinner starts at 160000.
                    ' GetPassagesV2 uses the same limits, and both must change together or the
                    ' counts will not match the imported rows.
                    sSQL &= "       WHERE HEURE < '100000'"
                    sSQL &= "    AND histo.JOURS = TabPdj.JOURS AND NBREPAS='1') AS pdj,"
                    ' Déjeuner
                    sSQL &= " (SELECT Count(NUMPASSAGE)"
                    sSQL &= "    FROM " & sHisto & " As TabDej"
                    sSQL &= "        WHERE HEURE >= '100000' And HEURE < '160000'"
                    sSQL &= "     AND histo.JOURS = TabDej.JOURS AND NBREPAS='1') AS dej,"
                    ' Dîner
                    sSQL &= " (SELECT Count(NUMPASSAGE)"
                    sSQL &= "    FROM " & sHisto & " As TabDin"
                    sSQL &= "         WHERE HEURE >= '160000'"
                    sSQL &= "   AND histo.JOURS = TabDin.JOURS AND NBREPAS='1') AS din,"
                    ' IndexPassage
                    sSQL &= "   0 As IndexPassage"
                    sSQL &= " FROM " & sHisto & " AS histo"
                    ' Ajout des conditions de Where
                    sSQL &= "   WHERE histo.NBREPAS = '1'"
                    ' SPECIAL only limits which rows are grouped into days. The count subqueries
                    ' and GetPassagesV2 do not test SPECIAL.
                    sSQL &= " AND histo.SPECIAL Is Null"
                    ' Pour le 1er mois, on doit utiliser dtDebut
                    ' Pour le dernier mois, on doit utiliser dtFin
                    ' Sauf si tout est contenu dans le même mois
                    If iNbMois = 0 Then
                        sSQL &= " AND histo.JOURS >= CDate('" & dtDebut & "')"
                        sSQL &= " AND histo.JOURS <= CDate('" & dtFin & "')"
                    Else
                        ' Only the first and last months are cut by date. Months in between are
                        ' taken whole.
                        If i = 0 Then
                            sSQL &= " AND histo.JOURS >= CDate('" & dtDebut & "')"
                        ElseIf i = iNbMois Then
                            sSQL &= " AND histo.JOURS <= CDate('" & dtFin & "')"
                        End If
                    End If

                    ' Regroupement
                    sSQL &= " GROUP BY histo.JOURS"
                End If
            Next

            If sSQL = "" Then
                Throw New Exception("Pas d'historique pour cette période.")
            Else
                ' Récupération des données
                If Not TsMdb.ExecuteSelect(sSQL, "Passages", DS) Then
                    Throw New Exception(TsMdb.ErrorMessage)
                End If
            End If

            Cursor.Current = Curseur(Curseurs.Defaut)

            ' Renvoie de la table des passages
            Return DS.Tables(0)

        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' After the message, callers receive Nothing.
            Exit Function
        End Try
    End Function


    ''' <summary>
    '''  Lance l'import des données.
    ''' </summary>
    Public Sub Import()
        Dim TableHisto As DataTable
        ' The log file sits beside the executable and is named in the final report.
        Dim FLog As New FileRW(Application.StartupPath & "\LogRecupV2.txt")

        Try

            ' Ouverture de la base de données et de la connexion
            If Not BDD.Open() Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub : End If
            ' All inserts for the whole range belong to this one transaction and are committed
            ' together after the loops.
            If Not BDD.BeginTransaction(False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub : End If

            ' Pour chaque ligne de la table des passages
            Dim Usage As Usage
            Dim Progress, Increment As Decimal
            Dim Rapport As VELRELIA.Forms.frmRapport
            Dim NbErr, NbOk, NbNoElv, NbExist As Integer

            ' DataTablePassage must be filled beforehand with the column layout that GetPassages
            ' produces.
            For Each rowPassage As DataRow In _DataTablePassage.Rows

                ' Pour chaque repas
                For i As Integer = 1 To 3

                    ' Meals with a null or zero count are never queried.
                    If Not IsDBNull(rowPassage(i)) AndAlso rowPassage(i) > 0 Then

                        ' Déclencher l'événement JourChange() pour que le formulaire principal puisse
                        ' l'intercepter et commencer la lecture des passages.
                        RaiseEvent JourChange(CType(rowPassage("IndexPassage"), Integer), i)
                        ' This lets the form handle JourChange and repaint before reading starts.
                        Application.DoEvents()

                        Usage = GetUsage(i)

                        ' Récupération des passages pour un jour et un repas
                        Progress = 0
                        TableHisto = GetPassagesV2(CType(rowPassage("JOURS"), Date), Usage)

                        ' Calculer la progression pour 1 passage
                        Increment = CType(100 / TableHisto.Rows.Count, Decimal)

                        ' Boucle sur les passages
                        For Each RowPas As DataRow In TableHisto.Rows

                            ' MAJ progression
                            Progress += Increment
                            ' This caps the reported value at 100 in case the summed increments go
                            ' past it.
                            RaiseEvent Progress(CType(IIf(Progress >= 100, 100, Progress), Integer))
                            Application.DoEvents()

                            ' Recherche de l'hote dans la base V3
                            With New InfoHote
                                ' A host is matched on its number together with the surname and
                                ' first name joined without a separator.
                                If .HoteExist(CType(RowPas("NUMELV"), Integer), CType(RowPas("ELENOM") & RowPas("ELEPRE"), String)) Then

                                    Dim DtPassage As Date

                                    ' Vérifier les espaces entre la date et l'heure
                                    If RowPas("HEURE").ToString.Length = 6 AndAlso RowPas("JOURS").ToString.Length >= 8 Then
                                        DtPassage = CType(RowPas("JOURS"), Date)
                                        DtPassage = New Date(DtPassage.Year, DtPassage.Month, DtPassage.Day, _
                                                         CType(RowPas("HEURE").ToString.Substring(0, 2), Integer), _
                                                         CType(RowPas("HEURE").ToString.Substring(2, 2), Integer), _
                                                         CType(RowPas("HEURE").ToString.Substring(4, 2), Integer))

                                        ' Vérif si le passage n'existe pas déjà
                                        If IsPassageExist(.Hote_Id, DtPassage, Usage, -1, Acte.PointageSelf) Then
                                            FLog.AddToLogFile(RowPas("ELENOM").ToString & " " & RowPas("ELEPRE").ToString & " : passage existant")
                                            NbExist += 1
                                        Else
                                            ' Recherche du tarif pour déterminer le prix 
                                            Dim iPrix As Integer = GetPrixRepas(RowPas, Usage)

                                            ' Insertion du passage
                                            .InsertSelfPassage(DtPassage, Usage, CType(RowPas("NUM BORNE"), Integer), iPrix, CType(RowPas("ANOMALIE"), String))

                                            NbOk += 1
                                        End If
                                    Else
                                        FLog.AddToLogFile(RowPas("ELENOM") & " " & RowPas("ELEPRE") & " : Format du champ HEURE incorrect (" & RowPas("JOURS").ToString & " " & RowPas("HEURE").ToString & ")")
                                        NbErr += 1
                                    End If
                                Else
                                    FLog.AddToLogFile(RowPas("ELENOM") & " " & RowPas("ELEPRE") & " : non trouvé ou inconnu dans TS V3")
                                    NbNoElv += 1
                                End If
                            End With
                        Next

                    End If
                Next
            Next

            ' Fermeture de la transaction
            If Not BDD.CommitTransaction(False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub : End If

            ' Affichage du rapport
            Rapport = New VELRELIA.Forms.frmRapport
            ' The shared report buffer is cleared so that lines from an earlier run do not remain.
            Variables.Rapport.Clear()
            Variables.Rapport.Add("Total des passages insérés : " & NbOk.ToString)
            Variables.Rapport.Add("Total des hôtes non trouvés dans TS V3 : " & NbNoElv.ToString, Color.Red)
            Variables.Rapport.Add("Total des passages déjà insérés : " & NbExist.ToString, Color.Red)
            Variables.Rapport.Add("Total des erreurs de format : " & NbErr.ToString & vbCrLf, Color.Red)
            Variables.Rapport.Add("Pour plus de détails, consulter le fichier : " & vbCrLf & FLog.FileName)
            Rapport.AfficheRapport(Variables.Rapport.Rtf)

        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        Finally
            ' Fermeture de la base de données et de la connexion
            If Not BDD.Close() Then MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    ''' <summary>
    '''  Renvoie la table des passages d'un jour pour un repas
    ''' </summary>
    ''' <param name="dtDate">Jour des passages</param>
    ''' <param name="_Usage">Repas concerné</param>
    Private Function GetPassagesV2(ByVal dtDate As Date, ByVal _Usage As Usage) As DataTable
        Dim DS As New DataSet
        Dim req As String = "SELECT histo.NUMELV, histo.HEURE, histo.JOURS, histo.[NUM BORNE], histo.ANOMALIE,"
        req &= "   PRIXPETDEJ, PRIXDEJ, PRIXDIN, ELENOM, ELEPRE,"
        req &= "   Mnt_S1, Mnt_S2, Mnt_S3, Mnt_S4, Mnt_S5, Mnt_S6  "

        req &= " FROM (TabHisto" & dtDate.ToString("Myy") & " AS histo"
        ' The inner join drops history rows whose NUMELV has no TabConvives record.
        req &= "   INNER JOIN TabConvives ON histo.NUMELV = TabConvives.NUMELV)"
        ' Because this is a left join, passages with no matching aid row are kept, and their Mnt_S
        ' columns come back null.
        req &= "   LEFT JOIN AID_Histo" & dtDate.ToString("Myy") & " As AideHisto"
        ' DATE_HEURE is read by position: the date in the first 8 characters, the hour in
        ' characters 10 to 11, the minutes in 13 to 14 and the seconds in the last 2. A layout
        ' such as 8-character date, space, hh:mm:ss fits this.
        req &= "     ON (histo.HEURE = Mid(AideHisto.DATE_HEURE,10,2) &  Mid(AideHisto.DATE_HEURE,13,2) & Right(AideHisto.DATE_HEURE,2))"
        req &= "       AND (CStr(histo.JOURS) = Left(AideHisto.DATE_HEURE,8))"
        req &= "       AND histo.NUMELV = AideHisto.NUMELV"

        req &= " WHERE Jours = CDate('" & dtDate & "')"
        req &= "   AND NbRepas = '1'"
        Select Case _Usage
            Case Usage.Petit_Dejeuner
                req &= " AND HEURE < '100000'"

            Case Usage.Dejeuner
                req &= " AND HEURE >= '100000' AND HEURE < '160000'"

            Case Usage.Diner
                req &= " AND HEURE >= '160000'"

        End Select

        ' Callers receive Nothing when the query fails.
        If Not TsMdb.ExecuteSelect(req, "Passages", DS) Then Return Nothing

        Return DS.Tables(0)
    End Function


    ''' <summary>
    '''  Retourne le prix du repas en prenant en compte les suppléments
    ''' </summary>
    Private Function GetPrixRepas(ByVal row As DataRow, ByVal Usage_Id As Usage) As Integer
        Dim iSupp As Integer
        Dim iPrix As Integer

        ' Prise en compte des suppléments
        For i As Integer = 1 To 6
            ' All six supplement columns are added to the meal price. For example, a price of 300
            ' with supplements of 20 and 30 gives 350.
            iSupp += VELRELIA.Conversion.Convert.SiDbNull(row("Mnt_S" & i))
        Next

        ' Recherche du prix
        Select Case Usage_Id

            Case Usage.Petit_Dejeuner
                iPrix = VELRELIA.Conversion.Convert.AmountToInteger(row("PRIXPETDEJ"))

            Case Usage.Dejeuner
                iPrix = VELRELIA.Conversion.Convert.AmountToInteger(row("PRIXDEJ"))

            Case Usage.Diner
                iPrix = VELRELIA.Conversion.Convert.AmountToInteger(row("PRIXDIN"))

        End Select

        Return iPrix + iSupp
    End Function


    ''' <summary>
    '''  Retourne l'usage en fonction du repas
    ''' </summary>
    Private Function GetUsage(ByVal repas As Integer) As Usage
        ' 1 is breakfast and 3 is dinner. Any other value, including 2, is treated as lunch.
        Select Case repas
            Case 1 : Return Usage.Petit_Dejeuner
            Case 3 : Return Usage.Diner
            Case Else : Return Usage.Dejeuner
        End Select
    End Function


    ''' <summary>
    '''  Affectation de la chaîne de connexion à la classe BddOleDb
    ''' </summary>
    Private Sub InitConnectionString()
        ' Jet OLE DB 4.0 is available only to 32-bit processes.
        TsMdb.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _CheminMdb & ";Jet OLEDB:Database Password=MDB_PASSWORD;"
    End Sub

End Class
