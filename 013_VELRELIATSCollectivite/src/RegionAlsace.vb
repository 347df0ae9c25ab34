' Exchanges tariff and consumption data between a remote service client and the local database.
' ObtenirTarifsRegion downloads a base64 zip of region tariffs, unpacks it under AppDir\Temp, then
' rebuilds Col_AlsaceTarifregion from the extracted XML. EnvoyerConsos goes the other way. It asks
' the service for the last consumption date to choose a start date, writes tariff, hote and
' passage XML files into a timestamped temp folder, zips and base64-encodes it, and sends it.
' Every service call passes the login and password stored by the constructor and first turns off
' Expect100Continue.
Imports VELRELIA.RegionConsoClient
Imports System.Xml
Imports System.IO
Imports VELRELIA.IO

Public Class RegionAlsace

#Region "Variables"
    ''' <summary>
    ''' Service proxy whose Url is set once in the constructor, so every call made through this
    ''' instance goes to that endpoint.
    ''' </summary>
    Private regionService As RegionConsoClient.RegionAlsace
    ''' <summary>
    ''' Restricts the hote and passage export queries to one establishment.
    ''' </summary>
    Private etabId As Integer
    ''' <summary>
    ''' Sent with every service request, together with mdp.
    ''' </summary>
    Private login As String
    Private mdp As String
#End Region

#Region "New"
    ''' <summary>
    ''' No request is made here, so a wrong URL or wrong credentials only show up on the first call,
    ''' for example Authentification.
    ''' </summary>
    Sub New(ByVal etabId_ As Integer, ByVal login_ As String, ByVal mdp_ As String, ByVal urlWs_ As String)
        regionService = New RegionConsoClient.RegionAlsace()
        regionService.Url = urlWs_
        etabId = etabId_
        login = login_
        mdp = mdp_
    End Sub
#End Region

#Region "Fonctions Publiques"

    '---------------------------------------------------------------
    ' Purpose : Vérifie si il y a un forfait hote sur l'appli
    '---------------------------------------------------------------
    Public Shared Function IsHoteForfaitPresent() As Boolean
        Dim ds As New DataSet("forfaits")
        Dim sql As String

        ' Matches hotes with Hote_mode 1 that are not deleted. A database error is raised as an
        ' exception carrying BDD.ErrorMessage rather than returned as False.
        sql = "SELECT hote_id"
        sql += "   FROM Tsf_hote"
        sql += "   WHERE Hote_mode = " & 1
        sql += "   AND hote_supprime = False"
        If Not VELRELIA.Global.Variables.BDD.ExecuteSelect(sql, "forfaits", ds) Then
            Throw New Exception(VELRELIA.Global.Variables.BDD.ErrorMessage)
        End If
        ' A single matching hote is enough to return True.
        Return (ds.Tables(0).Rows.Count > 0)
    End Function

    ''' <summary>
    ''' A failed service Resultat is returned unchanged. Any exception after that point is turned
    ''' into a Resultat with resultat False and the exception text, so callers only ever receive a
    ''' Resultat.
    ''' </summary>
    Public Function ObtenirTarifsRegion() As Resultat
        Dim resultat As New Resultat()
        Dim byteArrayResultat As Byte()
        Dim unzipper As ZIP
        Dim xmlFilePath As String
        Dim tarifsDs As DataSet
        Dim myZipFileName As String
        Dim myZipFilePath As String

        Try
            ' Makes the POST send its body without waiting for a 100-Continue reply. This is a
            ' process-wide ServicePointManager setting, so it also applies to any other HTTP
            ' requests made later.
            Net.ServicePointManager.Expect100Continue = False
            resultat = regionService.obtenirTarifsRegion(login, mdp)
            If Not resultat.resultat Then
                Return resultat
            End If

            'Ecrire le fichier zip et accéder au fichier dnd du dossier Temp
            byteArrayResultat = Convert.FromBase64String(resultat.value)
            ' The second-resolution timestamp keeps file names distinct between runs, but two
            ' calls within the same second would write the same file.
            myZipFileName = "tarifs_etab_" & Date.Now.ToString("yyyyMMddHHmmss") & ".zip"
            myZipFilePath = VELRELIA.Global.Variables.AppDir & "\Temp\" & myZipFileName
            System.IO.File.WriteAllBytes(myZipFilePath, byteArrayResultat)

            'Decompresser
            unzipper = New ZIP()
            ' The extracted file is then looked for under the fixed name tarifs_region.xml in the
            ' same Temp folder, so the archive must contain exactly that name.
            unzipper.UnzipFile(myZipFilePath, "")

            'Charger le tarif en DataSet
            xmlFilePath = VELRELIA.Global.Variables.AppDir & "\Temp\" & "tarifs_region.xml"
            tarifsDs = New DataSet()
            ' When the file is absent, the existing tariff table is left untouched and the zip
            ' stays in Temp.
            If System.IO.File.Exists(xmlFilePath) Then
                ' ReadXml runs before the delete, so malformed XML throws before any existing data
                ' is removed. If an insert fails after the delete, the rows already inserted
                ' remain, because each statement is executed separately.
                tarifsDs.ReadXml(xmlFilePath)

                'Supprimer les données actuelles
                DeleteTarifRegion()

                'Insérer les données les plus récentes
                If Not tarifsDs.Tables.Count = 0 AndAlso Not tarifsDs.Tables(0).Rows.Count = 0 Then
                    ' Only the first table is read. Each row must have the AlsaceTarifregion_Id,
                    ' _code and _lib columns; a missing column or a DBNull value throws, and the
                    ' Catch below reports it.
                    For Each row As DataRow In tarifsDs.Tables(0).Rows
                        InsertUpdateTarifRegion(CInt(row("AlsaceTarifregion_Id")), CStr(row("AlsaceTarifregion_code")), CStr(row("AlsaceTarifregion_lib")))
                    Next
                End If

                'Supprimer les fichiers temporaires
                System.IO.File.Delete(xmlFilePath)
                ' Temporary files are removed only on this success path; every error path leaves
                ' them in Temp.
                System.IO.File.Delete(myZipFilePath)
                resultat.message = "Tarifs Région importés avec succès."
                Return resultat
            Else
                ' Overrides the service's success flag, because the download itself succeeded but
                ' nothing could be imported.
                resultat.resultat = False
                resultat.message = "Erreur lors du téléchargement des tarifs région le fichier " & xmlFilePath & " n'existe pas."
                Return resultat
            End If
        Catch ex As Exception
            resultat.resultat = False
            resultat.message = ex.Message
            Return resultat
        End Try
    End Function

    ''' <summary>
    ''' Has no Try/Catch, so network or service exceptions reach the caller instead of being wrapped
    ''' in a Resultat as the other methods do.
    ''' </summary>
    Public Function ObtenirDateDerniereConso() As Resultat
        Dim resultat As New Resultat()

        Net.ServicePointManager.Expect100Continue = False
        resultat = regionService.obtenirDateDerniereConso(login, mdp)

        Return resultat
    End Function

    ''' <summary>
    ''' dateFin is inclusive, down to the whole day. Temp files are removed only after the service
    ''' accepts the upload.
    ''' </summary>
    Public Function EnvoyerConsos(ByVal dateFin As Date, ByVal forceDateDebut1Septembre As Boolean) As Resultat
        Dim resultat As New Resultat()
        Dim dateDebut As Date
        Dim hotesXmlFile As String
        Dim passageXmlFile As String
        Dim tarifsXmlFile As String
        Dim zipper As ZIP
        Dim zipChaine As String
        Dim consosFolder As String
        Dim zipFile As String
        Dim firstYear As Integer

        Try
            Net.ServicePointManager.Expect100Continue = False
            resultat = regionService.obtenirDateDerniereConso(login, mdp)
            ' No value, a blank value or forceDateDebut1Septembre all start the export on 1
            ' September of the current school year. Otherwise the returned text is parsed with
            ' CDate using the current culture.
            If Not resultat.value Is Nothing Then
                If resultat.value.Trim() = "" OrElse forceDateDebut1Septembre Then
                    'Date de debut à 1 septembre
                    firstYear = Date.Now.Year
                    ' In a month before September the year goes back one. For example, in March of
                    ' year Y the start is 1 September of Y-1, while from September to December it
                    ' is 1 September of Y.
                    If Date.Now.Month < 9 Then
                        firstYear = firstYear - 1
                    End If
                    dateDebut = New Date(firstYear, 9, 1)
                Else
                    'Date de debut à dernière date de conso
                    dateDebut = CDate(resultat.value)
                End If
            Else
                'Date de debut a 1 septembre
                firstYear = Date.Now.Year
                If Date.Now.Month < 9 Then
                    firstYear = firstYear - 1
                End If
                dateDebut = New Date(firstYear, 9, 1)
            End If

            'Vérifier que la date de fin est supérieure à la date de début
            If dateDebut.Date > dateFin.Date Then
                ' Only the date parts are compared, so an end date equal to the start date is
                ' accepted and exports that single day.
                Throw New Exception("La date de fin d'export doit être supérieure ou égale à la dernière date de consommation : " & dateDebut.ToShortDateString())
            End If

            'Créer un dossier Consos/Tarif
            consosFolder = VELRELIA.Global.Variables.AppDir + "\Temp\consos_etab_" & Date.Now.ToString("yyyyMMddHHmmss")
            ' The folder name is timestamped like the download file, and the zip is created beside
            ' it as the same name plus .zip.
            If System.IO.File.Exists(consosFolder) Then
                System.IO.File.Delete(consosFolder)
            End If
            Directory.CreateDirectory(consosFolder)

            'Créer le fichier xml des tarifs
            tarifsXmlFile = consosFolder & "\tarif.xml"
            ' The tariff file is not filtered by date. Only the hote and passage files below use
            ' the start and end dates.
            CreateTarifXml(tarifsXmlFile)

            'Créer le fichier xml des hotes
            hotesXmlFile = consosFolder & "\hote.xml"
            ' The return value of CreateHoteXml is ignored; failures arrive as exceptions and are
            ' caught below.
            CreateHoteXml(dateDebut, dateFin, hotesXmlFile)

            'Créer le fichier xml des passages
            passageXmlFile = consosFolder & "\passage.xml"
            ' Passage rows refer to prix_id values, including +1000 and 10000+usage codes, that
            ' must also be present in tarif.xml for the receiver to resolve them.
            CreatePassageXml(dateDebut, dateFin, passageXmlFile)

            'Zipper le dossier
            zipper = New ZIP()
            zipFile = consosFolder & ".zip"

            If System.IO.File.Exists(zipFile) Then
                System.IO.File.Delete(zipFile)
            End If

            ' The whole folder is compressed, so all three XML files travel in one archive.
            zipper.ZipFolder(consosFolder, zipFile)

            'Convertir le zip en chaine de caractère
            zipChaine = Convert.ToBase64String(System.IO.File.ReadAllBytes(zipFile))

            'Envoyer la requete
            Net.ServicePointManager.Expect100Continue = False
            ' The entire zip is sent as a single base64 string in one request, so memory use grows
            ' with the size of the export.
            resultat = regionService.envoyerConsos(login, mdp, zipChaine)
            ' A service refusal returns early, and the temp folder and zip are kept.
            If Not resultat.resultat Then
                Return resultat
            End If
            resultat.message = "Consommations envoyées avec succès."

            'Supprimer le dossier temporaire
            My.Computer.FileSystem.DeleteDirectory(consosFolder, FileIO.DeleteDirectoryOption.DeleteAllContents)
            ' Deleting the zip after the folder completes the cleanup of everything created by
            ' this call.
            My.Computer.FileSystem.DeleteFile(zipFile)

            Return resultat
        Catch ex As Exception
            resultat.resultat = False
            resultat.message = ex.Message
            Return resultat
        End Try
    End Function

    ''' <summary>
    ''' Only checks the stored credentials against the service. Exceptions are converted into a
    ''' failed Resultat.
    ''' </summary>
    Public Function Authentification() As Resultat
        Dim resultat As New Resultat()

        Try
            Net.ServicePointManager.Expect100Continue = False
            resultat = regionService.authentification(login, mdp)
            Return resultat
        Catch ex As Exception
            resultat.resultat = False
            resultat.message = ex.Message
            Return resultat
        End Try
    End Function

    '---------------------------------------------------------------
    ' Purpose : Obtenir le nombre de tarifs région affectés dans LorbeVo
    '---------------------------------------------------------------
    Public Shared Function GetNbTarifsRegionAffectes() As Integer
        ' Counts the tariffs of Appli_Id 1 that have a link row in Col_AlsaceTarifregiontarif. A
        ' tariff with several link rows is counted once per row.
        Dim ds As New DataSet()
        Dim sql As String

        ' The forfait counts once when its parameter has a value, mirroring the 1 that
        ' GetNbTarifsLorbeVo adds for a hote forfait.
        sql = "SELECT count(*) + (SELECT COUNT(*) FROM Zzz_parametre WHERE parametre_nom = 'AlsaceTarifRegionForfait' AND parametre_valeur IS NOT NULL) AS NbTarifAffecte "
        sql += " FROM Tsc_Tarif t "
        sql += " INNER JOIN Tsf_appli a ON a.Appli_Id = t.Appli_Id"
        sql += " INNER JOIN Col_AlsaceTarifregiontarif tr on tr.tarif_Id = t.tarif_Id "
        sql += " WHERE t.Appli_Id = " & 1
        ' A database error is shown in a message box and reported as 0, so this method needs the
        ' UI and never throws for SQL failures.
        If Not VELRELIA.Global.Variables.BDD.ExecuteSelect(sql, "NBTarifsAffectes", ds) Then
            MessageBox.Show(VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return 0
        End If
        If ds.Tables(0).Rows.Count > 0 Then
            Return CInt(ds.Tables(0).Rows(0)("NbTarifAffecte"))
        Else
            Return 0
        End If
    End Function

    '---------------------------------------------------------------
    ' Purpose : Obtenir le nombre de tarifs LorbeVo
    '---------------------------------------------------------------
    Public Shared Function GetNbTarifsLorbeVo() As Integer
        Dim ds As New DataSet()
        Dim nbTarifTS As Integer = 0
        Dim sql As String

        ' Counts every tariff of Appli_Id 1, whether or not it is linked to a region tariff.
        sql = "SELECT count(*) AS NbTarifTS "
        sql += " FROM Tsc_Tarif t "
        sql += " INNER JOIN Tsf_appli a ON a.Appli_Id = t.Appli_Id"
        sql += " WHERE t.Appli_Id = " & 1
        If Not VELRELIA.Global.Variables.BDD.ExecuteSelect(sql, "NBTarifsTS", ds) Then
            MessageBox.Show(VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return 0
        End If
        If ds.Tables(0).Rows.Count > 0 Then
            nbTarifTS = CInt(ds.Tables(0).Rows(0)("NbTarifTS"))
        End If

        ' Ajouter 1 si on dispose d'un forfait hote
        If IsHoteForfaitPresent() Then
            ' Adds one for the forfait, matching the extra count added by
            ' GetNbTarifsRegionAffectes when its forfait parameter is set.
            nbTarifTS = nbTarifTS + 1
        End If

        Return nbTarifTS
    End Function
#End Region

#Region "Fonctions privées"

    '---------------------------------------------------------------
    ' Purpose : Créer le fichier xml des tarifs
    '---------------------------------------------------------------
    Private Sub CreateTarifXml(ByVal xmlFile As String)
        ' The first SELECT exports real prices. The second exports a zero-priced copy of each
        ' price under prix_id + 1000; for example, price 42 also appears as 1042 with amount 0,
        ' which is the id CreatePassageXml uses for mode 2 passages without a tariff number. UNION
        ' also removes duplicate rows.
        Dim ds As New DataSet("tarifs")
        Dim sql As String
        Dim strAlsaceTarifIdForfait As String

        sql = "SELECT p.prix_id, t.Tarif_Num_Tarif, Tarif_Lib, Prix_Montant, Prix_Usage, AlsaceTarifregion_Id "
        sql += " FROM Tsc_tarif t "
        sql += " INNER JOIN Col_AlsaceTarifregiontarif tr on tr.Tarif_Id = t.Tarif_Id "
        sql += " INNER JOIN Tsc_prix p on p.Tarif_Id = t.Tarif_Id "
        sql += " UNION "
        sql += " SELECT p.prix_id + 1000, t.Tarif_Num_Tarif, Tarif_Lib, 0, Prix_Usage, AlsaceTarifregion_Id "
        sql += " FROM Tsc_tarif t "
        sql += " INNER JOIN Col_AlsaceTarifregiontarif tr on tr.Tarif_Id = t.Tarif_Id "
        sql += " INNER JOIN Tsc_prix p on p.Tarif_Id = t.Tarif_Id "

        'Ajouter l'hote forfait
        strAlsaceTarifIdForfait = GetAlsaceTarifIdForfait()
        ' In VB, comparing a String with Nothing treats Nothing as an empty string, so an empty
        ' parameter value also skips the forfait rows.
        If IsHoteForfaitPresent() AndAlso strAlsaceTarifIdForfait <> Nothing Then
            sql += " UNION "
            ' Rows 10000 to 10005 carry usages 0 to 5 and match the 10000 + journal_usage ids
            ' built in CreatePassageXml; for example, usage 3 gives 10003.
            sql += " SELECT 10000, 0, 'FORFAIT', 0, 0, " & strAlsaceTarifIdForfait
            sql += " UNION "
            sql += " SELECT 10001, 0, 'FORFAIT', 0, 1, " & strAlsaceTarifIdForfait
            sql += " UNION "
            sql += " SELECT 10002, 0, 'FORFAIT', 0, 2, " & strAlsaceTarifIdForfait
            sql += " UNION "
            sql += " SELECT 10003, 0, 'FORFAIT', 0, 3, " & strAlsaceTarifIdForfait
            sql += " UNION "
            sql += " SELECT 10004, 0, 'FORFAIT', 0, 4, " & strAlsaceTarifIdForfait
            sql += " UNION "
            sql += " SELECT 10005, 0, 'FORFAIT', 0, 5, " & strAlsaceTarifIdForfait
        End If

        If Not VELRELIA.Global.Variables.BDD.ExecuteSelect(sql, "t", ds) Then
            Throw New Exception(VELRELIA.Global.Variables.BDD.ErrorMessage)
        End If

        If System.IO.File.Exists(xmlFile) Then
            System.IO.File.Delete(xmlFile)
        End If
        ' WriteSchema embeds the XSD, so column types travel with the data.
        ds.WriteXml(xmlFile, XmlWriteMode.WriteSchema)
    End Sub

    '------------------------------------------
    ' Purpose : Récupérer l'ID des tarifs région
    '------------------------------------------
    Private Function GetAlsaceTarifIdForfait() As String
        ' Returns the first parameter_valeur found under the name given by
        ' frmCollectivite.AlsaceTarifRegionForfait, or Nothing when there is no row. A row holding
        ' NULL makes CStr throw an InvalidCastException.
        Dim ds As New DataSet("tarifsForfait")
        Dim sql As String

        sql = "SELECT parametre_valeur "
        sql += " FROM Zzz_parametre "
        sql += " WHERE parametre_nom='" & frmCollectivite.AlsaceTarifRegionForfait & "'"

        If Not VELRELIA.Global.Variables.BDD.ExecuteSelect(sql, "tarifsForfait", ds) Then
            Throw New Exception(VELRELIA.Global.Variables.BDD.ErrorMessage)
        End If

        If ds.Tables(0).Rows.Count > 0 Then
            Return CStr(ds.Tables(0).Rows(0)("parametre_valeur"))
        Else
            Return Nothing
        End If
    End Function

    '---------------------------------------------------------------
    ' Purpose : Créer le fichier xml des hotes
    '---------------------------------------------------------------
    Private Function CreateHoteXml(ByVal dateDebut As Date, ByVal dateFin As Date, ByVal xmlFile As String)
        ' Exports each distinct hote of this establishment with at least one valid passage of
        ' Journal_Acte 1006 in the range. The LEFT JOIN keeps hotes without a division, giving a
        ' null division code.
        Dim ds As New DataSet("hotes")
        Dim sql As String

        sql = "SELECT DISTINCT h.Hote_Id, d.division_divcod, ei.Etabinfos_Num_Etab "
        sql += " FROM Tsc_Journal tj "
        sql += " INNER JOIN Tsf_Hote h ON h.hote_Id = tj.hote_Id "
        sql += " LEFT JOIN Tsf_Division d ON d.division_Id = h.division_Id "
        sql += " INNER JOIN TSC_JournalResto jr ON jr.Journal_Id = tj.Journal_Id "
        sql += " INNER JOIN TSF_Etab e ON e.Etab_Id = h.Etab_Id "
        sql += " INNER JOIN TSF_EtabInfos ei ON ei.Etabinfos_Id = e.Etabinfos_Id "
        sql += " WHERE h.Etab_Id = " & etabId
        sql += " AND tj.Journal_passage_ok = True "
        sql += " AND Journal_Acte = " & 1006
        sql += " AND journal_date_heure_action >= " & Conversion.Convert.ToDateBDD(CStr(dateDebut.Date))
        ' The upper bound is midnight after dateFin. For example, with dateFin on the 10th,
        ' actions before the 11th at 00:00 are included, so the whole end day is covered.
        sql += " AND journal_date_heure_action < " & Conversion.Convert.ToDateBDD(dateFin.Date.AddDays(1).ToString())
        If Not VELRELIA.Global.Variables.BDD.ExecuteSelect(sql, "h", ds) Then
            Throw New Exception(VELRELIA.Global.Variables.BDD.ErrorMessage)
        End If

        If System.IO.File.Exists(xmlFile) Then
            System.IO.File.Delete(xmlFile)
        End If
        ds.WriteXml(xmlFile, XmlWriteMode.WriteSchema)

        ' Always returns True; the declared return type is left implicit.
        Return True
    End Function

    '---------------------------------------------------------------
    ' Purpose : Créer le fichier xml des passages
    '---------------------------------------------------------------
    Private Sub CreatePassageXml(ByVal dateDebut As Date, ByVal dateFin As Date, ByVal xmlFile As String)
        ' Non-forfait passages are matched to prices through the tariff history, either by tariff
        ' number or by tariff label, with the same usage. A passage matching several prices yields
        ' several rows.
        Dim ds As New DataSet("passages")
        Dim sql As String
        Dim strAlsaceTarifIdForfait As String

        strAlsaceTarifIdForfait = GetAlsaceTarifIdForfait()

        ' The date is formatted as text in the query, so the XML carries a fixed YYYY-MM-DD
        ' HH24:MI:SS string.
        sql = "SELECT DISTINCT tj.journal_id, to_char(tj.journal_date_heure_action, 'YYYY-MM-DD HH24:MI:SS') AS journal_date_heure_action, tj.hote_id,"
        sql += "   CASE "
        ' A mode 2 passage with no tariff number points to the zero-priced copy, prix_id + 1000,
        ' exported by CreateTarifXml.
        sql += "    WHEN tj.Journal_Mode = 2 AND journal_num_tarif IS NULL THEN ("
        sql += "      SELECT tp.prix_id + 1000"
        sql += "    )"
        sql += "    ELSE ("
        sql += "      tp.prix_id"
        sql += "    )"
        sql += "   END AS prix_id"
        sql += " FROM Tsc_journal tj"
        sql += " INNER JOIN TSF_Hote h ON h.hote_Id = tj.hote_Id"
        sql += " INNER JOIN TSC_JournalResto jr ON jr.Journal_Id = tj.Journal_Id"
        sql += " INNER JOIN ("
        sql += vbTab & "SELECT DISTINCT Histotarif_Lib , HistoTarif_Num_Tarif, p.Prix_Id, p.Prix_Usage"
        sql += vbTab & "FROM TSF_HistoTarif h"
        sql += vbTab & "INNER JOIN TSC_Tarif t ON t.Tarif_Num_Tarif = h.HistoTarif_Num_Tarif"
        sql += vbTab & "INNER JOIN COL_alsacetarifregiontarif c ON c.Tarif_Id = t.Tarif_Id"
        sql += vbTab & "INNER JOIN TSC_Prix p ON p.Tarif_Id = t.Tarif_Id"
        sql += vbTab & ") As tp ON (tp.HistoTarif_Num_Tarif = tj.journal_num_tarif AND tp.prix_usage = tj.journal_usage) OR (tp.Histotarif_Lib = jr.journalresto_lib_tarif AND tp.prix_usage = tj.journal_usage)"
        sql += " WHERE h.Etab_Id = " & etabId
        sql += " AND tj.Journal_passage_ok = True"
        sql += " AND Journal_Acte = " & 1006
        sql += " AND journal_date_heure_action >= " & Conversion.Convert.ToDateBDD(CStr(dateDebut.Date))
        sql += " AND journal_date_heure_action < " & Conversion.Convert.ToDateBDD(dateFin.Date.AddDays(1).ToString())
        ' Mode 1 passages are left out here and are only exported by the forfait UNION below.
        sql += " AND tj.journal_mode <> " & 1

        ' Ajoute les consos forfait
        If strAlsaceTarifIdForfait <> Nothing Then
            sql += " UNION"
            ' The forfait price id is 10000 plus the usage, so usage 0 to 5 maps to rows 10000 to
            ' 10005 of tarif.xml.
            sql += " SELECT DISTINCT tj.journal_id, to_char(tj.journal_date_heure_action, 'YYYY-MM-DD HH24:MI:SS') AS journal_date_heure_action, tj.hote_id, 10000 + tj.journal_usage As Prix_Id "
            sql += " FROM Tsc_journal tj"
            sql += " INNER JOIN TSF_Hote h ON h.hote_Id = tj.hote_Id"
            sql += " INNER JOIN TSC_JournalResto jr ON jr.Journal_Id = tj.Journal_Id"
            sql += " WHERE h.Etab_Id = " & etabId
            sql += " AND tj.Journal_passage_ok = True"
            sql += " AND Journal_Acte = " & 1006
            sql += " AND journal_date_heure_action >= " & Conversion.Convert.ToDateBDD(CStr(dateDebut.Date))
            sql += " AND journal_date_heure_action < " & Conversion.Convert.ToDateBDD(dateFin.Date.AddDays(1).ToString())
            sql += " AND tj.journal_mode = " & 1
        End If

        If Not VELRELIA.Global.Variables.BDD.ExecuteSelect(sql, "p", ds) Then
            Throw New Exception(VELRELIA.Global.Variables.BDD.ErrorMessage)
        End If

        If System.IO.File.Exists(xmlFile) Then
            System.IO.File.Delete(xmlFile)
        End If
        ds.WriteXml(xmlFile, XmlWriteMode.WriteSchema)
    End Sub

    ''' <summary>
    ''' Runs an UPDATE followed by an INSERT guarded by NOT EXISTS in one batch, which acts as an
    ''' upsert. After DeleteTarifRegion the update matches nothing and the insert applies. If the
    ''' same Id appears twice in the XML, the second call updates the row inserted by the first.
    ''' </summary>
    Private Sub InsertUpdateTarifRegion(ByVal tarifregion_Id As Integer, ByVal tarifregion_code As String, ByVal tarifregion_lib As String)
        Dim sql As String

        sql = "UPDATE Col_AlsaceTarifregion SET AlsaceTarifregion_code=" & Conversion.Convert.ToTxtBDD(tarifregion_code) _
          & ", AlsaceTarifregion_lib=" & Conversion.Convert.ToTxtBDD(tarifregion_lib) _
          & " WHERE AlsaceTarifregion_Id=" & tarifregion_Id & ";"
        sql += "INSERT INTO Col_AlsaceTarifregion "
        sql += "(AlsaceTarifregion_Id, AlsaceTarifregion_code, AlsaceTarifregion_lib) "
        sql = sql & " SELECT " & tarifregion_Id & ", " & Conversion.Convert.ToTxtBDD(tarifregion_code) & ", " & Conversion.Convert.ToTxtBDD(tarifregion_lib)
        sql += " WHERE NOT EXISTS (SELECT 1 FROM Col_AlsaceTarifregion WHERE AlsaceTarifregion_Id=" & tarifregion_Id & ");"
        If Not VELRELIA.Global.Variables.BDD.ExecuteInsert(sql, True) Then
            Throw New Exception(VELRELIA.Global.Variables.BDD.ErrorMessage)
        End If
    End Sub

    ''' <summary>
    ''' Removes every row, with no filter, so the table stays empty until the following inserts run.
    ''' </summary>
    Private Sub DeleteTarifRegion()
        Dim sql As String

        sql = "DELETE FROM Col_AlsaceTarifregion"
        If Not VELRELIA.Global.Variables.BDD.ExecuteUpdate(sql, True) Then
            Throw New Exception(VELRELIA.Global.Variables.BDD.ErrorMessage)
        End If
    End Sub
#End Region

End Class
