' Loads a Siècle student export into _Donnees, then matches each imported pupil against the hosts
' already stored for the selected establishment. ChargerDonneesDepuisFichiers reads the student
' file, resolves the establishment, then adds IBAN and attendance-day data. IdentifierEleves then
' fills the lookup tables inside one transaction and resolves regime, existing host and division
' for every row. It also flags rows that point to the same existing host and records them in
' _DataSetHotesNonTraites. EnregistrerRapportImport writes those records, plus a parameters row,
' to an XML report, so it needs IdentifierEleves to have run first.
Option Explicit On

Imports VELRELIA.Affichage
Imports VELRELIA.Conversion
Imports VELRELIA.Global
Imports VELRELIA.IO
Imports VELRELIA.Ressources
Imports System.Windows.Forms

Partial Public Class ImportDataSiecle
    ''' <summary>
    ''' Empty until the first report is written; after that the same path is reused, so later
    ''' reports from this instance overwrite that file.
    ''' </summary>
    Private _FichierRapport As String = ""

    Private _dsEleves As DataSet = Nothing
    Private _dsJours As DataSet = Nothing

    Private _Chemin As String = String.Empty
    Private _Donnees As DataSet

    ''' <summary>
    ''' -1 means no establishment has been chosen yet; the setter loads the name and open days for
    ''' the new value.
    ''' </summary>
    Private _Etab_Id As Integer = -1
    Private _EtabNom As String = ""
    Private _FichierEleves_Source As String = ""
    Private _FichierIBAN_Source As String = ""
    Private _FichierJours_Source As String = ""
    Private _RNESansLettre As String
    ''' <summary>
    ''' Placeholder rows are built lazily from the TableEleves schema and carry a sentinel in their
    ''' id columns.
    ''' </summary>
    Private _RowHoteDoublon As DataRow = Nothing
    Private _RowHoteNouveau As DataRow = Nothing

    Private _DataSetHotesNonTraites As DataSet = Nothing

    Private _TableEleves As DataTable = Nothing
    Private _TableElevesAutresEtab As DataTable = Nothing
    Private _TableQualite As DataTable = Nothing
    Private _TableDroitResto As DataTable = Nothing

    ''' <summary>
    ''' -1 means the default tariff has not been computed yet; the getter sets it to 0 before
    ''' searching, so 0 remains when no tariff exists at all.
    ''' </summary>
    Private _TarifEleveParDefaut As Integer = -1

    Private _TransfererSoldes As Boolean = False
    Private _TransfererNumerosCartes As Boolean = False

    Public Property Chemin() As String
        Get
            Return _Chemin
        End Get
        Set(ByVal Value As String)
            _Chemin = Value
        End Set
    End Property

    Public ReadOnly Property Donnees() As DataSet
        Get
            Return _Donnees
        End Get
    End Property

    Public Property Etab_Id() As Integer
        Get
            Return _Etab_Id
        End Get
        Set(ByVal Value As Integer)
            Dim dsTemp As DataSet = Nothing

            ' The id is stored before the lookup, so it stays changed even when the name query
            ' fails and the method exits early.
            _Etab_Id = Value

            If BDD.ExecuteSelect("SELECT Etab_Nom FROM TSF_Etab WHERE Etab_Id = " & _Etab_Id, "EtabNom", dsTemp) = False Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, _
                    MessageBoxButtons.OK, MessageBoxIcon.Warning)
                _EtabNom = ""
                ' On failure the open-day flags are not recomputed and keep their previous values.
                Exit Property

            Else

                ' When no row matches, _EtabNom keeps whatever value it held before.
                If dsTemp.Tables(0).Rows.Count > 0 Then
                    _EtabNom = dsTemp.Tables(0).Rows(0).Item("Etab_Nom")
                End If
            End If

            '----------------------------
            'Gestion des jours d'ouverture
            _bLundiOuvre = Convert.IsBitTrue(ListEtabConfig.Item(_Etab_Id).EtabConfig_J_Ouvres, 2)
            ' Each day flag tests one bit of EtabConfig_J_Ouvres through Convert.IsBitTrue: Monday
            ' uses bit 2 up to Saturday at bit 7, and Sunday uses bit 1. ListEtabConfig must
            ' contain an entry for this id.
            _bMardiOuvre = Convert.IsBitTrue(ListEtabConfig.Item(_Etab_Id).EtabConfig_J_Ouvres, 3)
            _bMercrediOuvre = Convert.IsBitTrue(ListEtabConfig.Item(_Etab_Id).EtabConfig_J_Ouvres, 4)
            _bJeudiOuvre = Convert.IsBitTrue(ListEtabConfig.Item(_Etab_Id).EtabConfig_J_Ouvres, 5)
            _bVendrediOuvre = Convert.IsBitTrue(ListEtabConfig.Item(_Etab_Id).EtabConfig_J_Ouvres, 6)
            _bSamediOuvre = Convert.IsBitTrue(ListEtabConfig.Item(_Etab_Id).EtabConfig_J_Ouvres, 7)
            _bDimancheOuvre = Convert.IsBitTrue(ListEtabConfig.Item(_Etab_Id).EtabConfig_J_Ouvres, 1)
        End Set
    End Property

    Public ReadOnly Property EtabNom() As String
        Get
            Return _EtabNom
        End Get
    End Property

    Public ReadOnly Property FichierEleves_Source() As String
        Get
            Return _FichierEleves_Source
        End Get
    End Property

    Public ReadOnly Property FichierIBAN_Source() As String
        Get
            Return _FichierIBAN_Source
        End Get
    End Property

    Public ReadOnly Property FichierJours_Source() As String
        Get
            Return _FichierJours_Source
        End Get
    End Property

    Public ReadOnly Property RNESansLettre() As String
        Get
            Return _RNESansLettre
        End Get
    End Property

    Public ReadOnly Property RowHoteDoublon() As DataRow
        Get
            ' The row comes from TableEleves.NewRow, so RemplirTableEleves must have filled
            ' _TableEleves first. The row is never added to the table and is shared by every
            ' caller. Only Hote_Id and HoteInfos_Id are set; all other columns keep their
            ' defaults.
            If _RowHoteDoublon Is Nothing Then
                _RowHoteDoublon = TableEleves.NewRow()
                _RowHoteDoublon.Item("Hote_Id") = Constantes.FICHE_DOUBLON
                _RowHoteDoublon.Item("HoteInfos_Id") = Constantes.FICHE_DOUBLON
            End If

            Return _RowHoteDoublon
        End Get
    End Property

    Public ReadOnly Property RowHoteNouveau() As DataRow
        Get
            ' Same lazy, detached construction as RowHoteDoublon, marked with FICHE_NOUVELLE
            ' instead, and it likewise needs _TableEleves.
            If _RowHoteNouveau Is Nothing Then
                _RowHoteNouveau = TableEleves.NewRow()
                _RowHoteNouveau.Item("Hote_Id") = Constantes.FICHE_NOUVELLE
                _RowHoteNouveau.Item("HoteInfos_Id") = Constantes.FICHE_NOUVELLE
            End If

            Return _RowHoteNouveau
        End Get
    End Property

    Public ReadOnly Property DataSetHotesNonTraites() As DataSet
        Get
            Return _DataSetHotesNonTraites
        End Get
    End Property

    Public ReadOnly Property TableEleves() As DataTable
        Get
            Return _TableEleves
        End Get
    End Property

    Public ReadOnly Property TableElevesAutresEtab() As DataTable
        Get
            Return _TableElevesAutresEtab
        End Get
    End Property

    Public ReadOnly Property TableQualite() As DataTable
        Get
            Return _TableQualite
        End Get
    End Property

    Public ReadOnly Property TableDroitResto() As DataTable
        Get
            Return _TableDroitResto
        End Get
    End Property

    'Tarif élève par défaut: 
    'Celui auquel sont affectés le plus d'externes dans le collège de l'élève.
    Public ReadOnly Property TarifEleveParDefaut() As Integer
        Get
            Dim dtsTemp As DataSet
            Dim iEtabId As Integer
            Dim sSQL As String

            ' The result is cached, so the queries run at most once per instance unless an
            ' exception interrupts the first attempt.
            If _TarifEleveParDefaut = -1 Then
                _TarifEleveParDefaut = 0

                iEtabId = _Etab_Id

                ' The first pass filters on the current establishment. If it finds nothing,
                ' iEtabId becomes 0 and the query runs again across all establishments. If
                ' _Etab_Id is not positive, only the unfiltered pass runs before falling back.
                While True
                    ' The first branch counts, per tariff, the hosts whose regime label starts
                    ' with "ext". The second branch lists every tariff used by any matching host,
                    ' with Tri 2 and Qte 0. Sorting by Tri, then Qte descending, then price
                    ' descending picks the most-used external tariff. For example, with A at 40
                    ' externals priced 3.10 and B at 40 priced 3.50, B wins. With no externals at
                    ' all, the highest-priced used tariff is chosen.
                    sSQL = "  SELECT TSC_Tarif.Tarif_Id, Prix_Montant, 1 AS Tri, count(TSF_Hote.Hote_Id) AS Qte "
                    sSQL &= " FROM TSC_Tarif "
                    sSQL &= " INNER JOIN TSC_Prix ON TSC_Prix.Tarif_Id = TSC_Tarif.Tarif_Id "
                    sSQL &= " INNER JOIN TSC_HoteTarif ON TSC_HoteTarif.Tarif_Id = TSC_Tarif.Tarif_Id "
                    sSQL &= " INNER JOIN TSF_Hote ON TSC_HoteTarif.Hote_Id = TSF_Hote.Hote_Id "
                    sSQL &= " INNER JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
                    sSQL &= " INNER JOIN TSF_Regime ON TSF_Regime.Regime_Id = TSF_Hote.Regime_Id "
                    sSQL &= " WHERE Appli_Id = " & 1
                    sSQL &= "   AND Prix_Usage = " & 3
                    sSQL &= "   AND Hote_Elecom = " & 0
                    sSQL &= "   AND Division_Sortante = False "
                    If iEtabId > 0 Then
                        sSQL &= " AND TSF_Hote.Etab_Id = " & iEtabId
                    End If
                    ' ilike compares case-insensitively, so labels such as "Externe" or "EXT" both
                    ' match.
                    sSQL &= "   AND Regime_Lib ilike 'ext%' "
                    sSQL &= " GROUP BY TSC_Tarif.Tarif_Id, Prix_Montant"
                    sSQL &= " UNION "
                    sSQL &= " SELECT DISTINCT TSC_Tarif.Tarif_Id, Prix_Montant, 2 AS Tri, 0 AS Qte"
                    sSQL &= " FROM TSC_Tarif     "
                    sSQL &= " INNER JOIN TSC_Prix ON TSC_Prix.Tarif_Id = TSC_Tarif.Tarif_Id     "
                    sSQL &= " INNER JOIN TSC_HoteTarif ON TSC_HoteTarif.Tarif_Id = TSC_Tarif.Tarif_Id     "
                    sSQL &= " INNER JOIN TSF_Hote ON TSC_HoteTarif.Hote_Id = TSF_Hote.Hote_Id     "
                    sSQL &= " INNER JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id  "
                    sSQL &= " WHERE Appli_Id = " & 1
                    sSQL &= "   AND Prix_Usage = " & 3
                    sSQL &= "   AND Hote_Elecom = " & 0
                    sSQL &= "   AND Division_Sortante = False "
                    If iEtabId > 0 Then
                        sSQL &= " AND TSF_Hote.Etab_Id = " & iEtabId
                    End If
                    sSQL &= " ORDER BY tri ASC, Qte DESC, Prix_Montant DESC "

                    dtsTemp = New DataSet
                    ' Query failures surface as exceptions to whoever reads the property; the
                    ' cached value is already 0 at this point.
                    If Not BDD.ExecuteSelect(sSQL, "TarifEleve", dtsTemp) Then
                        Throw New Exception(BDD.ErrorMessage)
                    End If

                    If dtsTemp.Tables("TarifEleve").Rows.Count > 0 Then
                        _TarifEleveParDefaut = dtsTemp.Tables("TarifEleve").Rows(0).Item("Tarif_Id")
                        Return _TarifEleveParDefaut
                    Else
                        If iEtabId > 0 Then
                            iEtabId = 0
                        Else
                            Exit While
                        End If
                    End If
                End While

                ' Last resort: any tariff with a price of this usage, whether or not hosts use it,
                ' with the highest price first. If none exist, the value stays 0.
                sSQL = " SELECT DISTINCT TSC_Tarif.Tarif_Id, Prix_Montant "
                sSQL &= "  FROM TSC_Tarif "
                sSQL &= "    INNER JOIN TSC_Prix ON TSC_Prix.Tarif_Id = TSC_Tarif.Tarif_Id "
                sSQL &= " WHERE Appli_Id = " & 1
                sSQL &= "   AND Prix_Usage = " & 3
                sSQL &= " ORDER BY Prix_Montant DESC "

                dtsTemp = New DataSet
                If Not BDD.ExecuteSelect(sSQL, "TarifEleve", dtsTemp) Then
                    Throw New Exception(BDD.ErrorMessage)
                End If

                If dtsTemp.Tables("TarifEleve").Rows.Count > 0 Then
                    _TarifEleveParDefaut = dtsTemp.Tables("TarifEleve").Rows(0).Item("Tarif_Id")
                End If
            End If

            Return _TarifEleveParDefaut
        End Get
    End Property

    Public Property TransfererSoldes() As Boolean
        Get
            Return _TransfererSoldes
        End Get
        Set(ByVal Value As Boolean)
            _TransfererSoldes = Value
        End Set
    End Property

    Public Property TransfererNumerosCartes() As Boolean
        Get
            Return _TransfererNumerosCartes
        End Get
        Set(ByVal Value As Boolean)
            _TransfererNumerosCartes = Value
        End Set
    End Property

    ''' <summary>
    ''' The steps run in a fixed order: the student list first, then the establishment, IBAN and
    ''' attendance days. Any exception is logged and gives False. Finally clears the status bar on
    ''' every exit path, including the early return.
    ''' </summary>
    Public Function ChargerDonneesDepuisFichiers() As Boolean
        Try
            fMain.SetStatusMessage("Lecture des fichiers issus de Siècle")

            ChargerListeEleves()
            ' With no pupils the later steps have nothing to complete, so the method stops here
            ' with an error message.
            If _Donnees.Tables("Eleves").Rows.Count = 0 Then
                MessageBox.Show("Le fichier ne contient aucun élève scolarisé." & ControlChars.CrLf & "Cela est peut-être dû à un problème sur l'année scolaire sélectionnée lors de la récupération des fichiers dans Siècle.", Application.ProductName, _
                   MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            TrouverEtablissementConcerne()

            CompleterAvecIban()

            CompleterAvecJoursPassage()

            Return True

        Catch ex As Exception
            LogErreur(ex.Message, True, True)
            Return False

        Finally
            fMain.SetStatusMessage("")
        End Try
    End Function

    ''' <summary>
    ''' Builds a report DataSet from copies of the HotesNonTraites and Doublon tables.
    ''' _DataSetHotesNonTraites must already hold both tables, or this throws.
    ''' </summary>
    Public Sub EnregistrerRapportImport()
        Dim dts As DataSet
        Dim dtr As DataRow

        dts = New DataSet("Rapport")
        ' Copies are needed because a DataTable cannot belong to two DataSets at once; adding the
        ' originals would throw.
        dts.Tables.Add(_DataSetHotesNonTraites.Tables("HotesNonTraites").Copy)
        dts.Tables.Add(_DataSetHotesNonTraites.Tables("Doublon").Copy)

        dts.Tables.Add("Parametres")
        dts.Tables("Parametres").Columns.Add("DateImport", System.Type.GetType("System.DateTime"))
        dts.Tables("Parametres").Columns.Add("Etab_Id", System.Type.GetType("System.Int32"))
        dts.Tables("Parametres").Columns.Add("Etab", System.Type.GetType("System.String"))
        dts.Tables("Parametres").Columns.Add("FichierEleves", System.Type.GetType("System.String"))
        dts.Tables("Parametres").Columns.Add("FichierIBAN", System.Type.GetType("System.String"))
        dts.Tables("Parametres").Columns.Add("FichierJours", System.Type.GetType("System.String"))
        dts.Tables("Parametres").Columns.Add("RapportFin", System.Type.GetType("System.String"))

        dtr = dts.Tables("Parametres").NewRow
        dtr.Item("DateImport") = Now
        dtr.Item("Etab_Id") = _Etab_Id
        dtr.Item("Etab") = _EtabNom
        dtr.Item("FichierEleves") = _FichierEleves_Source
        dtr.Item("FichierIBAN") = _FichierIBAN_Source
        dtr.Item("FichierJours") = _FichierJours_Source
        ' The final summary text comes from the shared Variables.Rapport control, so it must be
        ' filled before this call.
        dtr.Item("RapportFin") = Variables.Rapport.Text
        dts.Tables("Parametres").Rows.Add(dtr)

        ' The file name is fixed on first use, with [DATEHEURE] replaced by a timestamp in a
        ' sortable year-month-day_hour_minute_second form.
        If _FichierRapport.Length = 0 Then
            _FichierRapport = System.IO.Path.Combine(AppDir, Constantes.FICHIER_RAPPORT)
            _FichierRapport = _FichierRapport.Replace("[DATEHEURE]", Now.ToString("yyyy-MM-dd_HH_mm_ss"))
        End If

        ' WriteSchema stores the column types alongside the data, so DateImport and Etab_Id read
        ' back with their types.
        dts.WriteXml(_FichierRapport, XmlWriteMode.WriteSchema)
    End Sub

    ''' <summary>
    ''' Returns the file matching sPattern with the latest LastWriteTime. It returns Nothing when
    ''' the directory is missing or no file matches. On equal times the first file listed is kept.
    ''' Any I/O error is swallowed, and the best file found so far is returned.
    ''' </summary>
    Public Function GetFichierLePlusRecentDansRepertoire(ByVal sRepertoire As String, ByVal sPattern As String) As System.IO.FileInfo
        Dim fileRecent As System.IO.FileInfo = Nothing
        Dim fileInfoCandiate As System.IO.FileInfo

        Try
            If System.IO.Directory.Exists(sRepertoire) = False Then
                Return Nothing
            End If

            Dim aFiles As String() = System.IO.Directory.GetFiles(sRepertoire, sPattern)
            For Each sFile As String In aFiles
                fileInfoCandiate = New System.IO.FileInfo(sFile)
                If fileRecent Is Nothing OrElse fileInfoCandiate.LastWriteTime > fileRecent.LastWriteTime Then
                    fileRecent = fileInfoCandiate
                End If
            Next

        Catch ex As Exception
            ' Do Nothing
        End Try

        Return fileRecent
    End Function

    Public Function IdentifierEleves() As Boolean
        Dim bResultat As Boolean = False
        Dim bInTransaction As Boolean = False
        Dim drCandidat As DataRow
        Dim drEleve As DataRow
        Dim drDoublon As DataRow
        Dim drItem As DataRow
        Dim drInfosEleve As DataRow
        Dim drRegime As DataRow
        Dim i As Integer
        Dim dConso As Decimal
        Dim tabDoublons() As DataRow
        Dim k As Integer

        ' The wait cursor is restored in Finally, whatever the outcome.
        Cursor.Current = Curseur(Curseurs.Attente)

        Try
            If BDD.Open() = False Then
                Throw New Exception(BDD.ErrorMessage)
            End If

            ' bInTransaction tracks whether a rollback is needed if a later step fails.
            If BDD.BeginTransaction(False) = False Then
                Throw New Exception(BDD.ErrorMessage)
            End If
            bInTransaction = True

            fMain.SetStatusMessage("Analyse des fiches existantes")
            ' The non-processed dataset must exist before the duplicate scan below adds entries to
            ' it.
            Me.InitialiserDataSetHotesNonTraites()

            ' remplissage de tables devant servir lors de l'import
            Me.RemplirTableQualite()
            Me.RemplirTableDroitResto()
            ' RemplirTableEleves must run before TrouverEleve and the placeholder-row properties,
            ' which depend on _TableEleves.
            Me.RemplirTableEleves()
            Me.RemplirTableElevesAutresEtab()

            dConso = 0
            fMain.AfficherProgressBar("Identification des élèves")
            For Each drItem In _Donnees.Tables("Eleves").Rows
                drItem.Item("Etab_Id") = _Etab_Id

                ' trouve l'Id du régime en comparant le nom du régime trouvé dans l'import et le libellé des régimes de TS.
                drRegime = TrouverRegime(drItem.Item("Regime_Lib"))

                ' met la bonne valeur pour l'Id du régime, prend aussi le mode et le tarif par défaut du régime.
                drItem.Item("Regime_Id") = drRegime.Item("Regime_Id")
                drItem.Item("Regime_Lib") = drRegime.Item("Regime_Lib")
                drItem.Item("Hote_Mode") = drRegime.Item("Regime_Defaut_Mode")
                drItem.Item("Tarif_Id") = drRegime.Item("Regime_Defaut_Tarif_Self")

                ' trouve la ligne de l'élève faisant doublon dans TS s'il y en a une
                drInfosEleve = Me.TrouverEleve(drItem)
                drItem.Item("Hote_Id") = drInfosEleve.Item("Hote_Id")
                drItem.Item("HoteInfos_Id") = drInfosEleve.Item("HoteInfos_Id")
                drItem.Item("Hote_Elenom_TS") = drInfosEleve.Item("Hote_Elenom").ToString
                drItem.Item("Hote_Elepre_TS") = drInfosEleve.Item("Hote_Elepre").ToString
                drItem.Item("HoteInfos_Elenoet_TS") = Convert.SiDbNull(drInfosEleve.Item("HoteInfos_Elenoet"), Convert.RetourDbNull.ChainePourLeBas)
                drItem.Item("HoteProfil_Forfait_Module") = drInfosEleve.Item("HoteProfil_Forfait_Module")
                drItem.Item("NePasToucherARegime") = Convert.SiDbNull(drInfosEleve.Item("NePasToucherARegime"), Convert.RetourDbNull.FalseBoolean)
                drItem.Item("NePasToucherADivision") = Convert.SiDbNull(drInfosEleve.Item("NePasToucherADivision"), Convert.RetourDbNull.FalseBoolean)
                ' An existing division is kept only when the host's record forbids changing it and
                ' actually has one. Otherwise the Siècle division code is resolved for this
                ' establishment.
                If drItem.Item("NePasToucherADivision") AndAlso Not IsDBNull(drInfosEleve.Item("Division_Id")) Then
                    drItem.Item("Division_Id") = drInfosEleve.Item("Division_Id")
                Else
                    drItem.Item("Division_Id") = GetDivisionId(drItem.Item("Division_Divcod"), drItem.Item("Etab_Id"), False)
                End If

                ' DoEvents lets an Escape keypress register. Cancelling throws into Catch, which
                ' rolls back the transaction and returns False.
                Application.DoEvents()
                If EscapeDown = True Then
                    Throw New Exception("Commande annulée par l'utilisateur.")
                End If

                ' Each row adds 100 / row count to the progress value; for example, 400 rows add
                ' 0.25 each and finish at 100. The loop body only runs when rows exist, so the
                ' division never uses zero.
                dConso = dConso + (100 / _Donnees.Tables("Eleves").Rows.Count)
                fMain.IncrementerProgressBar(dConso)
            Next
            fMain.MasquerProgressBar()

            Application.DoEvents()
            If EscapeDown = True Then
                Throw New Exception("Commande annulée par l'utilisateur.")
            End If

            'Recherche des doublons TS dans l'importation'
            dConso = 0
            fMain.AfficherProgressBar("Recherche des doublons")
            ' Compares each row that has a positive Hote_Id with every later row. For example, if
            ' rows 2, 5 and 9 share Hote_Id 17, then at i = 2 rows 5 and 9 are marked and
            ' recorded, and row 2 is marked after the inner loop.
            For i = 0 To _Donnees.Tables("Eleves").Rows.Count - 1
                drCandidat = _Donnees.Tables("Eleves").Rows(i)
                drDoublon = Nothing
                tabDoublons = Nothing

                If drCandidat.Item("Hote_Id") > 0 Then
                    For k = i + 1 To _Donnees.Tables("Eleves").Rows.Count - 1
                        drEleve = _Donnees.Tables("Eleves").Rows(k)

                        If drCandidat.Item("Hote_Id") = drEleve.Item("Hote_Id") Then
                            ' Looks up the existing host in _TableEleves so the report can show it
                            ' next to the first matching import row. When no host is found, only
                            ' that row is attached.
                            tabDoublons = _TableEleves.Select("Hote_Id = " & drEleve.Item("Hote_Id"))

                            ' On met le doublon en "à traiter plus tard", et on ajoute l'hôte dans
                            ' la liste des hôtes à traiter.
                            drEleve.Item("Hote_Id") = Constantes.FICHE_DOUBLON
                            drEleve.Item("HoteInfos_Id") = Constantes.FICHE_DOUBLON
                            If tabDoublons.Length > 0 Then
                                AjouterHoteNonTraite(drEleve, New DataRow() {drCandidat, tabDoublons(0)}, "Plusieurs élèves du fichier Siècle correspondent potentiellement à la même fiche LorbeVo.")
                            Else
                                AjouterHoteNonTraite(drEleve, drCandidat, "Plusieurs élèves du fichier Siècle correspondent potentiellement à la même fiche LorbeVo.")
                            End If

                            drDoublon = drEleve

                        End If
                    Next
                End If

                ' The candidate is marked only after the inner loop, so every comparison uses its
                ' original Hote_Id. Here it is only marked; only the later matching rows are
                ' passed to AjouterHoteNonTraite.
                If drDoublon Is Nothing = False Then
                    ' On met le premier venu en "à traiter plus tard", et on ajoute l'hôte dans
                    ' la liste des hôtes à traiter.
                    drCandidat.Item("Hote_Id") = Constantes.FICHE_DOUBLON
                    drCandidat.Item("HoteInfos_Id") = Constantes.FICHE_DOUBLON

                End If

                dConso = dConso + (100 / _Donnees.Tables("Eleves").Rows.Count)
                fMain.IncrementerProgressBar(dConso)
            Next
            fMain.MasquerProgressBar()

            ' Both the commit and the close are checked; a failure in either goes to Catch.
            If BDD.CommitTransaction(False) = False Then
                Throw New Exception(BDD.ErrorMessage)
            End If
            bInTransaction = False

            If BDD.Close = False Then
                Throw New Exception(BDD.ErrorMessage)
            End If

            bResultat = True

        Catch ex As Exception
            LogErreur(ex.Message, True, True)
            ' Rollback and close run only when a transaction was started and the connection is
            ' still open. Their own failures are shown to the user but do not stop the method from
            ' returning False.
            If bInTransaction AndAlso BDD.IsOpen Then
                If BDD.RollbackTransaction(False) = False Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, _
                     MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                If BDD.Close = False Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, _
                     MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
            bResultat = False

        Finally
            fMain.SetStatusMessage("")
            Cursor.Current = Curseur(Curseurs.Normal)
        End Try

        Return bResultat
    End Function

End Class
