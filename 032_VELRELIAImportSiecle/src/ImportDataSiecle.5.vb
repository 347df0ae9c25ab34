' Prepares and processes the pupil rows of an import. It adds fourteen Boolean meal columns to the
' Eleves table and builds the dataset that collects rows left unprocessed together with the
' records they conflict with. It creates the full set of database records for one new host, and
' checks that a given field stays unique across stored hosts and the import file. InsererFiche
' writes meal rights only when InitialiserDonneesJours has already added its columns. The
' uniqueness check marks conflicting import rows with FICHE_DOUBLON in Hote_Id and HoteInfos_Id
' and passes them to AjouterHoteNonTraite with a reason.
#Region " Imports "
Imports VELRELIA.Global
#End Region

Partial Public Class ImportDataSiecle

#Region " Attributs "

#End Region

#Region " Fonctions "

    ''' <summary>
    ''' Adds a lunch and a dinner column for each of the seven weekdays to the Eleves table, which
    ''' must already exist in _Donnees. Calling it twice throws, because a DataColumnCollection
    ''' rejects a duplicate column name. Rows already in the table get DBNull in the new columns.
    ''' </summary>
    Private Sub InitialiserDonneesJours()

        _Donnees.Tables("Eleves").Columns.Add("Lundi_Dejeuner", GetType(Boolean))
        _Donnees.Tables("Eleves").Columns.Add("Mardi_Dejeuner", GetType(Boolean))
        _Donnees.Tables("Eleves").Columns.Add("Mercredi_Dejeuner", GetType(Boolean))
        _Donnees.Tables("Eleves").Columns.Add("Jeudi_Dejeuner", GetType(Boolean))
        _Donnees.Tables("Eleves").Columns.Add("Vendredi_Dejeuner", GetType(Boolean))
        _Donnees.Tables("Eleves").Columns.Add("Samedi_Dejeuner", GetType(Boolean))
        _Donnees.Tables("Eleves").Columns.Add("Dimanche_Dejeuner", GetType(Boolean))

        _Donnees.Tables("Eleves").Columns.Add("Lundi_Diner", GetType(Boolean))
        _Donnees.Tables("Eleves").Columns.Add("Mardi_Diner", GetType(Boolean))
        _Donnees.Tables("Eleves").Columns.Add("Mercredi_Diner", GetType(Boolean))
        _Donnees.Tables("Eleves").Columns.Add("Jeudi_Diner", GetType(Boolean))
        _Donnees.Tables("Eleves").Columns.Add("Vendredi_Diner", GetType(Boolean))
        _Donnees.Tables("Eleves").Columns.Add("Samedi_Diner", GetType(Boolean))
        _Donnees.Tables("Eleves").Columns.Add("Dimanche_Diner", GetType(Boolean))

    End Sub

    ''' <summary>
    ''' Builds a new dataset on each call, replacing any earlier one. Its HotesNonTraites table
    ''' holds rejected rows with a reason, and its Doublon table holds the records each rejected row
    ''' conflicts with; both are keyed by NumLigneHNT.
    ''' </summary>
    Private Sub InitialiserDataSetHotesNonTraites()

        _DataSetHotesNonTraites = New DataSet("HotesNonTraites")

        _DataSetHotesNonTraites.Tables.Add("HotesNonTraites")
        _DataSetHotesNonTraites.Tables("HotesNonTraites").Columns.Add("NumLigneHNT", GetType(Integer))
        _DataSetHotesNonTraites.Tables("HotesNonTraites").Columns.Add("Hote_Elenom", GetType(String))
        _DataSetHotesNonTraites.Tables("HotesNonTraites").Columns.Add("Hote_Elepre", GetType(String))
        _DataSetHotesNonTraites.Tables("HotesNonTraites").Columns.Add("Hote_Naissance", GetType(Date))
        _DataSetHotesNonTraites.Tables("HotesNonTraites").Columns.Add("HoteInfos_Ine", GetType(String))
        _DataSetHotesNonTraites.Tables("HotesNonTraites").Columns.Add("HoteInfos_Elenoet", GetType(Integer))
        _DataSetHotesNonTraites.Tables("HotesNonTraites").Columns.Add("Raison", GetType(String))

        _DataSetHotesNonTraites.Tables.Add("Doublon")
        _DataSetHotesNonTraites.Tables("Doublon").Columns.Add("NumLigneHNT", GetType(Integer))
        _DataSetHotesNonTraites.Tables("Doublon").Columns.Add("Hote_Elenom", GetType(String))
        _DataSetHotesNonTraites.Tables("Doublon").Columns.Add("Hote_Elepre", GetType(String))
        _DataSetHotesNonTraites.Tables("Doublon").Columns.Add("Hote_Naissance", GetType(Date))
        _DataSetHotesNonTraites.Tables("Doublon").Columns.Add("HoteInfos_Ine", GetType(String))
        _DataSetHotesNonTraites.Tables("Doublon").Columns.Add("HoteInfos_Elenoet", GetType(Integer))
        _DataSetHotesNonTraites.Tables("Doublon").Columns.Add("Source", GetType(String))

        Dim colPere As DataColumn = _DataSetHotesNonTraites.Tables("HotesNonTraites").Columns("NumLigneHNT")
        Dim colEnfant As DataColumn = _DataSetHotesNonTraites.Tables("Doublon").Columns("NumLigneHNT")
        ' createConstraints is False, so no unique or foreign key constraint is added: a Doublon
        ' row may be added without a matching parent, and NumLigneHNT need not be unique in the
        ' parent table.
        Dim relImportToPays As DataRelation = New DataRelation("rel", colPere, colEnfant, False)
        _DataSetHotesNonTraites.Relations.Add(relImportToPays)

    End Sub

#Region " Ajout / Modif  "

    ''' <summary>
    ''' Creates every database record for one new host from an import row and writes the new
    ''' HoteInfos_Id and Hote_Id back into drImport, so the later steps can read them from the row.
    ''' Each failing step throws an exception naming that step, and the remaining steps are skipped.
    ''' </summary>
    Private Sub InsererFiche(ByRef drImport As DataRow)

        fMain.SetStatusMessage("Ajout : " & drImport("Hote_Elenom").ToString & " " & drImport("Hote_Elepre").ToString & " ...")

        Dim drEleveAutre As System.Data.DataRow
        Dim dsRetourPrimaryKey As New DataSet
        ' Both identifiers come from one query calling the database function NextId, so they are
        ' known before any insert.
        Dim strPrimaryKeyNextIds As String = "" _
            & " SELECT NextId('TSF_HoteInfos') as HoteInfos_Id" _
            & ", NextId('TSF_Hote') as Hote_Id "

        If Not BDD.ExecuteSelect(strPrimaryKeyNextIds, "NextIds", dsRetourPrimaryKey, False) = True Then Throw New Exception(BDD.ErrorMessage)

        drImport("HoteInfos_Id") = dsRetourPrimaryKey.Tables("NextIds").Rows(0)("HoteInfos_Id")
        drImport("Hote_Id") = dsRetourPrimaryKey.Tables("NextIds").Rows(0)("Hote_Id")

        ' The HoteInfos record is created and filled first, because InsertTsfHote below receives
        ' its HoteInfos_Id.
        If Hote.InsertTsfHoteInfos(drImport("HoteInfos_Id"), True) = False Then Throw New Exception("Erreur lors de la création des informations de la fiche")
        UpdateTSF_HoteInfos(drImport, True)

        ' The main host record links the regime, division, establishment and HoteInfos identifiers
        ' from the row; UpdateTSF_Hote then writes the remaining fields.
        If Hote.InsertTsfHote(drImport("Hote_Id"), _
                      drImport("Regime_Id"), _
                      drImport("Division_Id"), _
                      drImport("Etab_Id"), _
                      drImport("HoteInfos_Id"), _
                      0, _
                      drImport("Hote_Elenom"), _
                      drImport("Hote_Elepre"), _
                      drImport("Hote_Mode"), _
                      True) = False Then
            Throw New Exception("Erreur lors de la création de la fiche")
        End If

        UpdateTSF_Hote(drImport)

        If Hote.InsertIntHoteEspaceNum(drImport("Hote_Id"), True) = False Then Throw New Exception("Erreur lors de la création de la fiche d'accès à l'espace numérique")
        If Sepa.InsertTscHoteSepa(drImport("Hote_Id"), False) = False Then Throw New Exception("Erreur lors de la création des informations de mandat SEPA")

        If Hote.InsertTsfHoteProfil(drImport("Hote_Id"), True) = False Then Throw New Exception("Erreur lors de la création du profil")

        ' The profile is filled from the row only in SELF_RESTAURATION mode; otherwise it stays as
        ' InsertTsfHoteProfil created it.
        If drImport("Hote_Mode") = Mode.SELF_RESTAURATION Then UpdateTSF_HoteProfil(drImport)

        ' The presence of Lundi_Dejeuner shows that InitialiserDonneesJours has run, so all
        ' fourteen meal columns are there.
        If drImport.Table.Columns.Contains("Lundi_Dejeuner") Then UpdateDroitsResto(drImport)

        If Hote.InsertTsfHoteMemo(drImport("Hote_Id"), True) = False Then Throw New Exception("Erreur lors de la création des infos de mémo")

        ' A DBNull Tarif_Id becomes Nothing through SiDbNull before it is passed on.
        If Hote.ModifierTarifSelf(drImport("Hote_Id"), Conversion.Convert.SiDbNull(drImport("Tarif_Id"), Conversion.Convert.RetourDbNull.RetourNothing), True) = False Then Throw New Exception("Erreur lors de l'attribution du tarif Self")

        ' Bank details are set only when the HoteRib_Rib column exists and holds a non-empty
        ' value. In that case the Iban, Bic, Titulaire and EtabPayeur_Lib columns are read too,
        ' and any missing one throws.
        If drImport.Table.Columns.Contains("HoteRib_Rib") Then
            If drImport("HoteRib_Rib").ToString.Length > 0 Then
                If Hote.ModifierCoordonneesBancairesPrincipales(drImport("Hote_Id"), drImport("HoteRib_Rib").ToString, drImport("HoteRib_Iban").ToString, drImport("HoteRib_Bic").ToString, drImport("HoteRib_Titulaire").ToString, 0, drImport("EtabPayeur_Lib").ToString, True, True) = False Then Throw New Exception("Erreur lors de la modification des coordonnées bancaires")

            End If
        End If

        Dim strComplementCreation As String = ""

        ' Looks for the same pupil in another establishment by name, first name, birth date, INE
        ' and Elenoet. The code reads the result as a row in which a Hote_Id above 0 means a
        ' match.
        drEleveAutre = TrouverEleveAutresEtab(drImport("Hote_Elenom"), _
                                        drImport("Hote_Elepre"), _
                                        drImport("Hote_Naissance"), _
                                        drImport("HoteInfos_Ine"), _
                                        drImport("HoteInfos_Elenoet"))

        ' On a match, data from the other establishment is copied into the new record, and the
        ' event text names that establishment, e.g. " (avec récup infos depuis 'X')".
        If drEleveAutre("Hote_Id") > 0 Then
            ReprendreInfosAncienEtabVersNouvelleFiche(drImport, drEleveAutre)
            strComplementCreation = " (avec récup infos depuis '" & drEleveAutre("Etab_Nom") & "')"
        End If

        If Evenement.SetEvenFiche(drImport("Hote_Id"), Acte.CREATION, "Nouvelle fiche" & strComplementCreation) = False Then Throw New Exception("Erreur lors de l'enregistrement de l'événement après création de la fiche")

        Variables.Trace.AddToLogFile("INSERT : " & drImport("Hote_Elenom").ToString & " " & drImport("Hote_Elepre").ToString)

    End Sub

#End Region

    ''' <summary>
    ''' Effectuer le contrôle d'unicité de champ avant import
    ''' </summary>
    ''' <param name="sLibelleChamp">Permet d'afficher un libellé compréhensible en cas d'erreur.</param>
    ''' <param name="sNomChamp">Correspond aux nom des colonnes utilisées pour le "Select x From y".</param>
    ''' <param name="sDefaultValue">Valeur par défaut qui sera à ignorer.</param>
    ''' <returns>[True] si on peut continuer l'import. [False] si on arrête l'import.</returns>
    Private Function IsChampUniqueAvantImport( _
        ByVal sLibelleChamp As String, _
        ByVal sNomChamp As String, _
        ByVal sDefaultValue As String, _
        ByVal bParEtab As Boolean _
        ) As Boolean

        Dim strSQL As String = ""
        Dim dt As New DataSet
        Dim drDoublon As DataRow
        Dim drImport As DataRow
        Dim fNavig As Double
        Dim bTrouve As Boolean

        ' For the INE field the check is skipped entirely while IsRazINE2018Requis returns true.
        ' The name comparison ignores case.
        If sNomChamp.ToLower = "HoteInfos_Ine".ToLower AndAlso VELRELIA.Global.Data.IsRazINE2018Requis() Then
            Return True
        End If

        ' Loads non-deleted stored hosts whose field is set and tags each one with data 'ts' and
        ' LigneSiecle -1, so they can be told apart from the import rows added below. With
        ' bParEtab the establishment id and name are added and sorted first. sNomChamp is
        ' concatenated into the SQL, so it must be a column name.
        strSQL = "" _
            & "  SELECT " & IIf(bParEtab, "TSF_Hote.Etab_Id, Etab_Nom, ", "") _
            & "TSF_Hote.Hote_Id, " & sNomChamp _
            & ", Hote_EleNom || ' ' || Hote_ElePre AS Nom" _
            & ", 'ts' as data" _
            & ", -1::int4 as LigneSiecle "

        strSQL += " FROM TSF_HoteInfos "
        strSQL += "   INNER JOIN TSF_Hote ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id "
        strSQL += "   INNER JOIN TSF_Etab ON TSF_Etab.Etab_Id = TSF_Hote.Etab_Id "

        ' Casting to text lets the same filters work for any column type. Null, empty, the default
        ' value and '0' all count as unset and are excluded, matching the tests made on import
        ' rows.
        strSQL &= " WHERE " & sNomChamp & "::text IS NOT Null "
        strSQL &= "   AND " & sNomChamp & "::text <> '' "
        strSQL &= "   AND " & sNomChamp & "::text <> " & Conversion.Convert.ToTxtBDD(sDefaultValue) & " "
        strSQL &= "   AND " & sNomChamp & "::text <> '0' "

        strSQL += "   AND Hote_Supprime = False "
        strSQL += " ORDER BY " & IIf(bParEtab, "Etab_Id, ", "") & sNomChamp

        If Variables.BDD.ExecuteSelect(strSQL, "ChampDoublon", dt) = False Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        bTrouve = False
        fNavig = 0

        fMain.AfficherProgressBar("Unicité du champ " & sLibelleChamp)

        ' First pass: each new import row is appended as a 'file' row with its row index in
        ' LigneSiecle. Rows of hosts that already exist overwrite that host's stored value with
        ' the imported one, so the comparison uses the value the import will write. Rows that are
        ' neither new nor positive are ignored.
        For k As Integer = 0 To modMain.oImport.Donnees.Tables("Eleves").Rows.Count - 1

            drImport = modMain.oImport.Donnees.Tables("Eleves").Rows(k)

            Select Case drImport("Hote_Id")

                Case Constantes.FICHE_NOUVELLE
                    If drImport(sNomChamp).ToString.Length > 0 AndAlso drImport(sNomChamp).ToString <> "0" AndAlso drImport(sNomChamp).ToString <> sDefaultValue Then
                        drDoublon = dt.Tables("ChampDoublon").NewRow
                        If bParEtab Then
                            drDoublon("Etab_Id") = modMain.oImport.Etab_Id
                            drDoublon("Etab_Nom") = modMain.oImport.EtabNom
                        End If
                        ' New rows have no database id yet, so 0 stands in the Hote_Id column.
                        drDoublon("Hote_Id") = 0
                        drDoublon(sNomChamp) = drImport(sNomChamp)
                        drDoublon("Nom") = drImport("Hote_Elenom") & " " & drImport("Hote_Elepre")
                        drDoublon("data") = "file"
                        drDoublon("LigneSiecle") = k
                        dt.Tables("ChampDoublon").Rows.Add(drDoublon)
                    End If

                Case Is > 0
                    bTrouve = False
                    For Each oDataRow As DataRow In dt.Tables("ChampDoublon").Rows
                        If oDataRow("Hote_Id") = drImport("Hote_Id") Then
                            ' A matched host keeps data 'ts' and LigneSiecle -1, so the second
                            ' pass lists it but does not flag its import row through
                            ' AjouterHoteNonTraite.
                            oDataRow(sNomChamp) = Conversion.Convert.SiDbNull(drImport(sNomChamp), Conversion.Convert.RetourDbNull.RetourNothing)
                            bTrouve = True
                            Exit For
                        End If
                    Next
                    ' The host was not loaded, for example because its stored value was unset; it
                    ' is added only if the imported value is set.
                    If bTrouve = False Then
                        If drImport(sNomChamp).ToString.Length > 0 AndAlso drImport(sNomChamp).ToString <> "0" AndAlso drImport(sNomChamp).ToString <> sDefaultValue Then
                            drDoublon = dt.Tables("ChampDoublon").NewRow
                            If bParEtab Then
                                drDoublon("Etab_Id") = modMain.oImport.Etab_Id
                                drDoublon("Etab_Nom") = modMain.oImport.EtabNom
                            End If
                            drDoublon("Hote_Id") = drImport("Hote_Id")
                            drDoublon(sNomChamp) = drImport(sNomChamp)
                            drDoublon("Nom") = drImport("Hote_Elenom") & " " & drImport("Hote_Elepre")
                            drDoublon("data") = "file"
                            drDoublon("LigneSiecle") = k
                            dt.Tables("ChampDoublon").Rows.Add(drDoublon)
                        End If
                    End If

            End Select

            ' Each row adds 50 / row count, so this loop fills half the bar; with 200 rows each
            ' step adds 0.25.
            fNavig += 50 / modMain.oImport.Donnees.Tables("Eleves").Rows.Count
            fMain.IncrementerProgressBar(fNavig)

        Next

        ' The filter "True" keeps every row. Sorting on the field, after the establishment when
        ' bParEtab is set, places equal values side by side, so a duplicate is found by comparing
        ' each row with the previous value only.
        Dim oDataRows() As DataRow = dt.Tables("ChampDoublon").Select("True", IIf(bParEtab, "Etab_Id ASC, ", "") & sNomChamp & " ASC")

        Dim strCourant As String = ""
        Dim strNomFichierDoublon As String
        Dim strLstDoublonCourant As String = ""
        Dim iDoublonCourant As Integer = 0
        Dim strLstGlobaleDoublon As String = ""
        Dim nbDoublonsAffiches As Integer = 0
        Dim nEtabIdDoublonCourant As Integer = 0
        ' One row per extra holder of a duplicated value, with the earlier holders, this holder's
        ' name and the value; it feeds the desktop file if the user accepts.
        Dim dtDoublonEleve As New DataTable

        dtDoublonEleve.Columns.Add("NomTS", GetType(String))
        dtDoublonEleve.Columns.Add("NomFichier", GetType(String))
        dtDoublonEleve.Columns.Add(sNomChamp, GetType(String))

        For Each dr As DataRow In oDataRows

            ' A row joins the current group when its value equals the previous one, and the
            ' unset-value tests keep empty values from forming groups. Trace: values A, A, B make
            ' a group A of two, which is summarised when B arrives.
            If dr(sNomChamp).ToString = strCourant AndAlso dr(sNomChamp).ToString.Length > 0 AndAlso dr(sNomChamp).ToString <> "0" AndAlso dr(sNomChamp).ToString <> sDefaultValue Then
                iDoublonCourant += 1
                ' Import rows in a group are flagged FICHE_DOUBLON and recorded as not processed,
                ' with a reason that names the earlier holders. Stored hosts are only listed.
                If dr("data") = "file" Then
                    dtDoublonEleve.Rows.Add(New String() {strLstDoublonCourant, dr("Nom"), strCourant})

                    drImport = modMain.oImport.Donnees.Tables("Eleves").Rows(dr("LigneSiecle"))
                    drImport("Hote_Id") = Constantes.FICHE_DOUBLON
                    drImport("HoteInfos_Id") = Constantes.FICHE_DOUBLON
                    Me.AjouterHoteNonTraite(drImport, CType(Nothing, DataRow), "Cet hôte a le même " & sLibelleChamp & " (" & strCourant & ") que " & strLstDoublonCourant & ".")

                Else
                    dtDoublonEleve.Rows.Add(New String() {dr("Nom"), strLstDoublonCourant, strCourant})

                End If

                strLstDoublonCourant &= ", " & dr("Nom")

                ' An establishment heading is added on the first duplicate of each new
                ' establishment. Group summaries are written only when a group closes, so each
                ' heading comes before its groups.
                If bParEtab AndAlso nEtabIdDoublonCourant <> dr("Etab_Id") Then

                    strLstGlobaleDoublon &= vbCrLf & "Etablissement '" & dr("Etab_Nom") & "' :"
                    nEtabIdDoublonCourant = dr("Etab_Id")

                End If

            Else

                ' A different value closes the previous group. If that group had duplicates, a
                ' summary counting iDoublonCourant + 1 people is added, so three equal rows give 2
                ' + 1 = 3.
                If iDoublonCourant > 0 Then

                    strLstGlobaleDoublon &= vbCrLf & " - " & sLibelleChamp & " '" & strCourant & "' attribué à " & iDoublonCourant + 1 & " personnes (" & strLstDoublonCourant & ")"
                    nbDoublonsAffiches += 1

                    ' After 20 reported groups the loop stops, so later duplicates are neither
                    ' listed nor flagged.
                    If nbDoublonsAffiches = 20 Then
                        strLstGlobaleDoublon &= vbCrLf & "..."
                        Exit For
                    End If
                End If

                ' This row opens a new group as its first holder, with no duplicate counted yet.
                strCourant = dr(sNomChamp)
                iDoublonCourant = 0
                strLstDoublonCourant = dr("Nom")

            End If

            ' The second half of the bar; with 40 sorted rows each step adds 1.25.
            fNavig += 50 / oDataRows.Length
            fMain.IncrementerProgressBar(fNavig)

        Next

        fMain.MasquerProgressBar()

        ' The last group has no following row to close it, so it is summarised here. When it is
        ' the twentieth group, only "..." is added.
        If iDoublonCourant > 0 Then
            strLstGlobaleDoublon &= vbCrLf & " - " & sLibelleChamp & " '" & strCourant & "' attribué à " & iDoublonCourant + 1 & " personnes (" & strLstDoublonCourant & ")"
            nbDoublonsAffiches += 1
            If nbDoublonsAffiches = 20 Then
                strLstGlobaleDoublon &= vbCrLf & "..."
            End If
        End If

        If nbDoublonsAffiches > 0 Then

            strNomFichierDoublon = "DoublonImportSiecle_" & modMain.oImport.EtabNom & ".txt"

            Dim sMessage As String = "Des erreurs dans le champ " & sLibelleChamp & " ont été détectées." & vbCrLf & vbCrLf
            sMessage &= "Ce champ devrait être unique d'un élève à un autre" & IIf(bParEtab, " au sein du même établissement", "") & ". "
            sMessage &= "Or les doublons suivants ont été repérés :" & strLstGlobaleDoublon & vbCrLf & vbCrLf
            sMessage &= "Voulez-vous décocher et NE PAS TRAITER les personnes qui posent problème pour continuer l'import ?" & vbCrLf
            sMessage &= "Dans ce cas, un fichier des doublons (" & strNomFichierDoublon & ") sera créé sur le bureau."

            ' No is the default button, so pressing Enter stops the import.
            If MessageBox.Show(sMessage, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                Try
                    ' Writes the file to the desktop, named after the establishment and
                    ' overwriting any existing file, with one semicolon-separated line per
                    ' dtDoublonEleve row.
                    Dim SW As New System.IO.StreamWriter(Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & "\" & strNomFichierDoublon)
                    Dim drs() As DataRow
                    SW.WriteLine("NomDansFichier;NomDansLorbeVo;" & sNomChamp)
                    For Each drtmp As DataRow In dtDoublonEleve.Rows
                        ' Finds import rows holding the duplicated value through a filter
                        ' expression with quotes doubled. Only the first match is flagged
                        ' FICHE_DOUBLON, and a line is written only when an import row is found.
                        drs = modMain.oImport.Donnees.Tables(0).Select(sNomChamp & " = '" & drtmp(sNomChamp).ToString.Replace("'", "''") & "'")
                        If drs.Length > 0 Then
                            drs(0).Item("Hote_Id") = Constantes.FICHE_DOUBLON
                            drs(0).Item("HoteInfos_Id") = Constantes.FICHE_DOUBLON
                            SW.WriteLine(drtmp("NomFichier") & ";" & drtmp("NomTS") & ";" & drtmp(sNomChamp))
                        End If
                    Next
                    SW.Close()
                    ' The import goes on with the flagged rows marked as duplicates.
                    Return True

                Catch ex As Exception
                    ' A file or filter error is shown and stops the import.
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False

                End Try

            Else

                ' Refusing to exclude the duplicates stops the import.
                Return False

            End If
        Else
            Return True
        End If

    End Function

#End Region

End Class
