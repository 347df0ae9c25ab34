' Prepares data for an import: it backs up the database once, checks for divisions, builds
' intermediate text files from external sources, and adds tariffs and qualities taken from a
' categories file. Each file-building function writes its result and then repoints
' oImport.FileName to that file, so the next import step reads the prepared file instead of the
' raw source. CreationFichierFusionARD needs oImport.FileName to be a path prefix that the fixed
' file names are appended to. InsertionCategoriesARD uses only the directory of that name, so it
' works before or after the merge. Failures are reported in a message box and turned into a False
' result rather than rethrown.
Imports System.Windows.Forms
Imports System.IO
Imports VELRELIA.Global

Partial Module modFunctions

    ''' <summary>
    ''' Becomes True only after a save succeeds, so a failed save leaves it False and the next
    ''' SaveDb call tries again.
    ''' </summary>
    Private bSaveDBOk As Boolean = False
    ''' <summary>
    ''' Set by InsertionCategoriesARD on both its success and its error path, so it records that the
    ''' insertion was attempted, not that it worked.
    ''' </summary>
    Public _InsertionCategoriesARD_faite As Boolean = False
    Dim _msgBox As New VELRELIA.Message.MessageBox()

    ''' <summary>
    ''' Copies the database to the temporary location at most once per run; errors are shown to the
    ''' user and swallowed, so callers cannot see a failure from this call.
    ''' </summary>
    Public Sub SaveDb()

        'on sauvegarde juste une fois
        If bSaveDBOk = True Then Exit Sub

        Try
            ' Lets pending window messages be handled before the potentially long save blocks the
            ' UI thread.
            Application.DoEvents()
            DataBase.SaveBDDDansTemp(Nothing)
            ' Placed after the save call so that an exception skips it and the once-only guard
            ' stays open.
            bSaveDBOk = True
        Catch ex As Exception
            Windows.Forms.MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Counts the divisions of an establishment, optionally narrowed to one division code; an empty
    ''' code (the default) means any division of the establishment counts.
    ''' </summary>
    Public Function DivisionExist(ByVal Etab_Id As Integer, Optional ByVal Division_Divcod As String = "") As Boolean

        Dim dsDivision As DataSet = Nothing
        Dim strRequete As String = String.Empty

        strRequete = "  SELECT Count(Division_Id) As CPT "
        strRequete = strRequete & " FROM TSF_Division "
        ' Etab_Id is an Integer, so it is concatenated as a number; only the text code further
        ' down goes through ToTxtBDD for quoting.
        strRequete = strRequete & " WHERE Etab_Id = " & Etab_Id

        If Division_Divcod <> "" Then
            strRequete = strRequete & " AND Division_Divcod = " & VELRELIA.Conversion.Convert.ToTxtBDD(Division_Divcod)
        End If

        ' A failed query shows the error and returns False, which callers cannot tell apart from
        ' "no division found".
        If (Variables.BDD.ExecuteSelect(strRequete, "Division", dsDivision) = False) Then
            Windows.Forms.MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End If

        ' Reads the single COUNT cell: with 3 matching divisions it returns True, and with 0 it
        ' returns False.
        Return (dsDivision.Tables(0).Rows(0).Item(0) > 0)

    End Function

    ''' <summary>
    ''' Fetches the student list from the web service, writes it as a semicolon-separated file with
    ''' a header into AppDir\Temp, and makes that file the import source.
    ''' </summary>
    Public Function CreationFichierIdentifiantsOmtLvs() As Boolean

        Dim _oRow As DataRow
        Try
            Dim strRepTemp As String = Variables.AppDir & "\Temp"
            ' The Temp folder is created on first use, so the write further down does not fail on
            ' a fresh install.
            If Not System.IO.Directory.Exists(strRepTemp) Then System.IO.Directory.CreateDirectory(strRepTemp)

            Dim strFichierIdentifiants As String = strRepTemp & "\IDENTIFIANTS_OMT_LVS.txt"

            'on supprime un éventuel fichier
            If (System.IO.File.Exists(strFichierIdentifiants)) Then System.IO.File.Delete(strFichierIdentifiants)

            Dim dsElevesOmtLvs As DataSet = Nothing
            ' Both a False result and a Nothing dataset are turned into exceptions, so every
            ' failure ends in the Catch block, which shows a message and returns False.
            If Not oImport.WsOmtLvs_GetEleves(dsElevesOmtLvs) Then
                Throw New Exception("Erreur de récupération des élèves depuis les serveurs 'OMT - La Vie Scolaire' ")
            End If

            If dsElevesOmtLvs Is Nothing Then
                Throw New Exception("Les serveurs 'OMT - La Vie Scolaire' ont renvoyé une liste vide d'élèves")
            End If

            ' The six header names must stay in the same order as the six fields written per row
            ' below: nom, prenom, id, regime, classe, id_sconet.
            Dim strHeader As String = "Nom;Prénom;Id Elève;Régime (OMT-LVS);Classe (OMT-LVS);Id. Siècle (OMT-LVS)"

            Dim strContenuIdentifiants As String = ""
            ' Requires a table named "eleve" in the returned dataset, or the lookup throws. Each
            ' student becomes one line such as N;P;12;R;C;S, with values written exactly as
            ' received.
            For Each _oRow In dsElevesOmtLvs.Tables("eleve").Rows
                strContenuIdentifiants &= _oRow("nom") & ";" _
                                            & _oRow("prenom") & ";" _
                                            & _oRow("id") & ";" _
                                            & _oRow("regime") & ";" _
                                            & _oRow("classe") & ";" _
                                            & _oRow("id_sconet") & _
                                            vbNewLine
            Next

            ' Encoding.Default is the system ANSI code page on the .NET Framework, so the accented
            ' header is written in that encoding and must be read back the same way.
            System.IO.File.WriteAllText(strFichierIdentifiants, strHeader & vbNewLine & strContenuIdentifiants, System.Text.Encoding.Default)

            ' From here on the import reads the generated file instead of the original source.
            oImport.FileName = strFichierIdentifiants

            Return True

        Catch ex As Exception
            Windows.Forms.MessageBox.Show("Une erreur est survenue lors de la création du fichier 'IDENTIFIANTS_OMT_LVS.txt'." & _
                            vbNewLine & _
                            "Veuillez vérifier votre fichier source." & _
                            vbNewLine & vbNewLine & _
                            "L'importation doit se terminer" & vbNewLine & vbNewLine & vbNewLine & "Détail de l'erreur :" & vbNewLine & _
                            ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Prepends a fixed header to the current import file, unchanged otherwise, saves it as
    ''' IDENTIFIANTS_PRONOTE.txt in Temp, and makes that copy the import source.
    ''' </summary>
    Public Function CreationFichierIdentifiantsPronote() As Boolean

        Try
            Dim strRepTemp As String = Variables.AppDir & "\Temp"
            If Not System.IO.Directory.Exists(strRepTemp) Then System.IO.Directory.CreateDirectory(strRepTemp)

            Dim strFichierIdentifiants As String = strRepTemp & "\IDENTIFIANTS_PRONOTE.txt"

            'on supprime un éventuel fichier
            If (System.IO.File.Exists(strFichierIdentifiants)) Then System.IO.File.Delete(strFichierIdentifiants)

            ' Comma-separated, with three named columns followed by placeholders COL_4 to COL_23,
            ' giving 23 columns that the source lines are expected to match.
            Dim strHeader As String = "ID_ELEVE,NOM,PRENOM,COL_4,COL_5,COL_6,COL_7,COL_8,COL_9,COL_10,COL_11,COL_12,COL_13,COL_14,COL_15,COL_16,COL_17,COL_18,COL_19,COL_20,COL_21,COL_22,COL_23"

            ' Reads the source before oImport.FileName is reassigned, using the same ANSI encoding
            ' as the write.
            Dim strContenuIdentifiants As String = System.IO.File.ReadAllText(oImport.FileName, System.Text.Encoding.Default)

            System.IO.File.WriteAllText(strFichierIdentifiants, strHeader & vbNewLine & strContenuIdentifiants, System.Text.Encoding.Default)

            oImport.FileName = strFichierIdentifiants

            Return True

        Catch ex As Exception
            Windows.Forms.MessageBox.Show("Une erreur est survenue lors de la création du fichier 'IDENTIFIANTS_PRONOTE.txt'." & _
                            vbNewLine & _
                            "Veuillez vérifier votre fichier source." & _
                            vbNewLine & vbNewLine & _
                            "L'importation doit se terminer" & vbNewLine & vbNewLine & vbNewLine & "Détail de l'erreur :" & vbNewLine & _
                            ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Merges the semicolon files found at oImport.FileName plus RESPONSABLES.txt (required),
    ''' DROITS.txt and UTILISATEURS.txt (both optional) into one row per person, then writes
    ''' FUSION_FICHIERS_ARD.txt and makes it the import source.
    ''' </summary>
    Public Function CreationFichierFusionARD() As Boolean

        Dim _oRow As DataRow

        Dim datTableFusion As New DataTable("Fusion")
        Dim datTableResponsables As DataTable = Nothing
        Dim datTableDroits As DataTable = Nothing
        Dim datTableUtilisateurs As DataTable = Nothing
        Dim bFileDroitsOk As Boolean = False
        Dim bFileUtilisatelursOk As Boolean = False


        ' The optional files are checked before the table is built, because their presence decides
        ' which extra columns the output has.
        bFileDroitsOk = IO.File.Exists(oImport.FileName & "DROITS.txt")
        bFileUtilisatelursOk = IO.File.Exists(oImport.FileName & "UTILISATEURS.txt")

        Try
            ' The thirteen base columns are all strings, so values from the text files are stored
            ' as text without conversion.
            datTableFusion.Columns.Add("IDPERSONNE", System.Type.GetType("System.String"))
            datTableFusion.Columns.Add("NOMELEVE", System.Type.GetType("System.String"))
            datTableFusion.Columns.Add("PRENOMELEVE", System.Type.GetType("System.String"))
            datTableFusion.Columns.Add("CLASSE", System.Type.GetType("System.String"))
            datTableFusion.Columns.Add("CATEGORIE", System.Type.GetType("System.String"))
            datTableFusion.Columns.Add("NUMCARTE", System.Type.GetType("System.String"))
            datTableFusion.Columns.Add("NOMRESP", System.Type.GetType("System.String"))
            datTableFusion.Columns.Add("PRENOMRESP", System.Type.GetType("System.String"))
            datTableFusion.Columns.Add("ADRS", System.Type.GetType("System.String"))
            datTableFusion.Columns.Add("CP", System.Type.GetType("System.String"))
            datTableFusion.Columns.Add("VILLE", System.Type.GetType("System.String"))
            datTableFusion.Columns.Add("RIB", System.Type.GetType("System.String"))
            datTableFusion.Columns.Add("COMPTE_RIB", System.Type.GetType("System.String"))

            ' A missing or unreadable RESPONSABLES.txt throws into the Catch, which shows a
            ' message, hides the progress bar and returns False.
            datTableResponsables = ImporterFichierTexte(oImport.FileName & "RESPONSABLES.txt", ";")

            If bFileDroitsOk Then
                ' The seven weekday columns exist only when DROITS.txt is present, so the output
                ' header changes with the files supplied.
                datTableFusion.Columns.Add("LUN", System.Type.GetType("System.String"))
                datTableFusion.Columns.Add("MAR", System.Type.GetType("System.String"))
                datTableFusion.Columns.Add("MER", System.Type.GetType("System.String"))
                datTableFusion.Columns.Add("JEU", System.Type.GetType("System.String"))
                datTableFusion.Columns.Add("VEN", System.Type.GetType("System.String"))
                datTableFusion.Columns.Add("SAM", System.Type.GetType("System.String"))
                datTableFusion.Columns.Add("DIM", System.Type.GetType("System.String"))

                datTableDroits = ImporterFichierTexte(oImport.FileName & "DROITS.txt", ";")
            End If

            If bFileUtilisatelursOk Then
                ' The column name contains a space and is written to the header exactly as it is
                ' here.
                datTableFusion.Columns.Add("SOLDE SELF", System.Type.GetType("System.String"))

                datTableUtilisateurs = ImporterFichierTexte(oImport.FileName & "UTILISATEURS.txt", ";")
            End If

            Dim drwaNewRow As DataRow
            Dim drw() As DataRow

            Variables.fMain.ProgressBar.Position = 0
            Variables.fMain.ProgressBar.Visible = True

            Dim pourcentage As Decimal = 0
            For Each _oRow In datTableResponsables.Rows

                ' Keeps only rows whose IDPERS is non-null, numeric and positive; AndAlso stops
                ' the checks early, so the > 0 comparison is never applied to a non-numeric value.
                If (Not IsDBNull(_oRow("IDPERS"))) AndAlso IsNumeric(_oRow("IDPERS")) AndAlso _oRow("IDPERS") > 0 Then

                    'on teste si existe
                    If datTableFusion.Select("IDPERSONNE = '" & _oRow("IDPERS") & "'").Length = 0 Then
                        ' The Select just above keeps only the first row for each IDPERS, so for a
                        ' person listed under several responsible parties, the later rows are
                        ' ignored.
                        drwaNewRow = datTableFusion.NewRow

                        drwaNewRow("IDPERSONNE") = _oRow("IDPERS")

                        ' Falls back to the PERSONNE column when the student name is empty.
                        If _oRow("NOMELEVE") = "" Then
                            drwaNewRow("NOMELEVE") = _oRow("PERSONNE")
                        Else
                            drwaNewRow("NOMELEVE") = _oRow("NOMELEVE")
                        End If

                        drwaNewRow("PRENOMELEVE") = _oRow("PRENOMELEVE")
                        drwaNewRow("CLASSE") = _oRow("CLASSE")
                        drwaNewRow("CATEGORIE") = _oRow("CATEGORIE")
                        drwaNewRow("NUMCARTE") = _oRow("CARTE")
                        drwaNewRow("NOMRESP") = _oRow("NOMRESP")
                        drwaNewRow("PRENOMRESP") = _oRow("PRENOMRESP")
                        drwaNewRow("ADRS") = _oRow("ADRS")
                        drwaNewRow("CP") = _oRow("CP")
                        drwaNewRow("VILLE") = _oRow("VILLE")
                        ' Newer files carry an IBAN column instead of RIB. Dropping the first four
                        ' characters removes the country code and check digits, so a 27-character
                        ' French IBAN leaves its 23-character RIB. A value shorter than 4
                        ' characters gives an empty RIB.
                        If datTableResponsables.Columns.Contains("IBAN") Then
                            'Structure depuis modif compte ARD protocole SEPA 2015
                            If _oRow("IBAN") Is Nothing OrElse _oRow("IBAN").ToString.Length < 4 Then
                                drwaNewRow("RIB") = ""
                            Else
                                drwaNewRow("RIB") = _oRow("IBAN").ToString.Substring(4) 'On retire les 4 premiers chiffres (Erreur ARD)
                            End If
                        Else
                            ' Files without an IBAN column use the RIB column as is.
                            drwaNewRow("RIB") = _oRow("RIB")
                        End If
                        drwaNewRow("COMPTE_RIB") = _oRow("COMPTE")

                        If bFileDroitsOk Then
                            ' Only the first rights row for the person is used; without a match,
                            ' the weekday cells stay DBNull and are written as empty text.
                            drw = datTableDroits.Select("IDPERSONNE = '" & _oRow("IDPERS") & "'")
                            If drw.Length > 0 Then
                                drwaNewRow("LUN") = drw(0)("LUN")
                                drwaNewRow("MAR") = drw(0)("MAR")
                                drwaNewRow("MER") = drw(0)("MER")
                                drwaNewRow("JEU") = drw(0)("JEU")
                                drwaNewRow("VEN") = drw(0)("VEN")
                                drwaNewRow("SAM") = drw(0)("SAM")
                                drwaNewRow("DIM") = drw(0)("DIM")
                            End If
                        End If

                        If bFileUtilisatelursOk Then
                            drw = datTableUtilisateurs.Select("IDPERSONNE = '" & _oRow("IDPERS") & "'")
                            If drw.Length > 0 Then
                                drwaNewRow("SOLDE SELF") = drw(0)("VALEUR")
                                ' The matched user is removed so that the loop after this one sees
                                ' only users who had no responsible party.
                                datTableUtilisateurs.Rows.Remove(drw(0))
                            End If
                        End If

                        datTableFusion.Rows.Add(drwaNewRow)
                    End If
                End If

                ' Progress advances for every source row, filtered or not. With 400 rows each step
                ' adds 0.25, and the bar is redrawn only when the value passes the shown position
                ' by more than 1, so about once per percent. With zero rows the loop body never
                ' runs, so there is no division by zero.
                pourcentage = pourcentage + (100 / datTableResponsables.Rows.Count)
                If pourcentage > Variables.fMain.ProgressBar.Position + 1 Then
                    Variables.fMain.ProgressBar.Position = pourcentage
                    Variables.fMain.ProgressBar.LabelMessage = pourcentage.ToString("0.0") & "%"
                End If
            Next

            'Traitement des utilisateurs n'ayant plus de responsable
            If bFileUtilisatelursOk Then
                ' Users left over with a non-zero balance get a row with their card and category
                ' and empty responsible fields; those with a zero balance are dropped.
                For Each _oRow In datTableUtilisateurs.Rows
                    If _oRow("VALEUR") <> 0 Then
                        drwaNewRow = datTableFusion.NewRow()

                        drwaNewRow("IDPERSONNE") = _oRow("IDPERSONNE")
                        drwaNewRow("NOMELEVE") = _oRow("PERSONNE")
                        drwaNewRow("PRENOMELEVE") = ""
                        drwaNewRow("CLASSE") = ""
                        drwaNewRow("CATEGORIE") = _oRow("CATEGORIE")
                        drwaNewRow("NUMCARTE") = _oRow("CARTE")
                        drwaNewRow("NOMRESP") = ""
                        drwaNewRow("PRENOMRESP") = ""
                        drwaNewRow("ADRS") = ""
                        drwaNewRow("CP") = ""
                        drwaNewRow("VILLE") = ""
                        drwaNewRow("RIB") = ""
                        drwaNewRow("COMPTE_RIB") = ""
                        drwaNewRow("SOLDE SELF") = _oRow("VALEUR")
                        datTableFusion.Rows.Add(drwaNewRow)
                    End If
                Next
            End If

            Variables.fMain.ProgressBar.Visible = False

            Dim strContenu As String = ""
            Dim strLigne As String = ""
            Dim col As DataColumn
            Dim row As DataRow

            ' Column order follows the order the columns were added: the base columns, then the
            ' weekdays and the balance when present.
            For Each col In datTableFusion.Columns
                If strLigne.Length > 0 Then
                    strLigne &= ";"
                End If
                strLigne &= col.ColumnName
            Next

            strContenu = strLigne & vbNewLine

            ' Unset cells are DBNull, whose ToString is empty, so missing values appear as empty
            ' fields between the semicolons.
            For Each row In datTableFusion.Rows
                strLigne = ""
                For Each col In datTableFusion.Columns

                    If strLigne.Length > 0 Then
                        strLigne &= ";"
                    End If
                    strLigne &= row.Item(col.ColumnName).ToString
                Next col
                strContenu &= strLigne & vbNewLine
            Next row

            ' Append is False, so a file left by an earlier run is overwritten.
            Dim sw As New StreamWriter(oImport.FileName & "FUSION_FICHIERS_ARD.txt", False, System.Text.Encoding.Default)
            sw.Write(strContenu)
            sw.Flush()
            sw.Close()

            ' After this, oImport.FileName points to a file rather than a prefix, so running this
            ' function again would append the fixed names to the merged file's path.
            oImport.FileName = oImport.FileName & "FUSION_FICHIERS_ARD.txt"

            Return True
        Catch ex As Exception
            Windows.Forms.MessageBox.Show("Une erreur est survenue lors de la création du fichier 'FUSION_FICHIERS_ARD.txt'." & _
                            vbNewLine & _
                            "Veuillez vérifier vos fichiers sources." & _
                            vbNewLine & vbNewLine & _
                            "L'importation doit se terminer" & vbNewLine & vbNewLine & vbNewLine & "Détail de l'erreur :" & vbNewLine & _
                            ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Hides the bar on failure too, because the success path that hides it was skipped.
            Variables.fMain.ProgressBar.Visible = False
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Reads CATEGORIES.txt from the directory of the current import file. It offers to add
    ''' distinct tariffs from the "Porte-monnaie" and "Occasionnel" rows, then offers to add every
    ''' row as a quality. Without the file it does nothing but still returns True.
    ''' </summary>
    Public Function InsertionCategoriesARD() As Boolean

        Dim _drw As DataRow
        Dim _drwTmp As DataRow
        Dim bCatExist As Boolean

        Try
            'Variables génériques
            Dim tableQualites As DataTable = Nothing
            Dim repertoireSource As String = Nothing

            'Initialisation des variables génériques
            repertoireSource = IO.Path.GetDirectoryName(oImport.FileName)
            ' Adds the missing separator so the file name can be appended directly.
            If Not repertoireSource.EndsWith("\") Then
                repertoireSource = repertoireSource & "\"
            End If

            'Variables spécifiques
            Dim bFileTarifsOk As Boolean = False
            Dim datTableTarif As DataTable = Nothing

            'Le fichier utilisé (indifférement des droits ou qualités)
            tableQualites = Nothing
            bFileTarifsOk = IO.File.Exists(repertoireSource & "CATEGORIES.txt")
            If (bFileTarifsOk) Then
                tableQualites = ImporterFichierTexte(repertoireSource & "CATEGORIES.txt", ";")
                datTableTarif = New DataTable("Tarif")
                datTableTarif.Columns.Add("NOM", System.Type.GetType("System.String"))
                datTableTarif.Columns.Add("PMATIN", System.Type.GetType("System.String"))
                datTableTarif.Columns.Add("PMIDI", System.Type.GetType("System.String"))
                datTableTarif.Columns.Add("PSOIR", System.Type.GetType("System.String"))

                For Each _drw In tableQualites.Rows
                    ' Both sides are upper-cased, so the FONCTIONNEMENT match ignores case.
                    If (_drw("FONCTIONNEMENT").ToString.ToUpper = "Porte-monnaie".ToUpper _
                        OrElse _drw("FONCTIONNEMENT").ToString.ToUpper = "Occasionnel".ToUpper) Then
                        'On teste si ce tarif existe déjà
                        bCatExist = False
                        For Each _drwTmp In datTableTarif.Rows
                            ' A tariff is a duplicate only when the name and all three prices
                            ' match; the same name with different prices gives two tariffs.
                            If _drw("PMATIN") = _drwTmp("PMATIN") _
                            AndAlso _drw("PMIDI") = _drwTmp("PMIDI") _
                            AndAlso _drw("PSOIR") = _drwTmp("PSOIR") _
                            AndAlso _drw("NOM") = _drwTmp("NOM") Then

                                bCatExist = True
                                Exit For
                            End If
                        Next
                        If Not bCatExist Then
                            'la catégorie n'existe pas => on l'ajoute
                            _drwTmp = datTableTarif.NewRow
                            _drwTmp("NOM") = _drw("NOM")
                            _drwTmp("PMATIN") = _drw("PMATIN")
                            _drwTmp("PMIDI") = _drw("PMIDI")
                            _drwTmp("PSOIR") = _drw("PSOIR")
                            datTableTarif.Rows.Add(_drwTmp)

                        End If

                    End If
                Next

                'Tarifs
                If datTableTarif.Rows.Count > 0 Then
                    ' The tariff and quality questions are asked separately, so the user can
                    ' accept one and refuse the other.
                    If MessageBox.Show("Voulez-vous ajouter les tarifs en provenance de ARD à ceux de LorbeVo ?", Application.ProductName & " - RECUPERATION ARD", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        For Each _drw In datTableTarif.Rows
                            ' Each price text goes through AmountToInteger. The midday price is
                            ' passed right after the name, and the morning and evening prices come
                            ' after the fixed tariff type.
                            AjouterTarif(_drw("NOM"), VELRELIA.Conversion.Convert.AmountToInteger(_drw("PMIDI")), tsIdleTypeTarif.fixe, VELRELIA.Conversion.Convert.AmountToInteger(_drw("PMATIN")), VELRELIA.Conversion.Convert.AmountToInteger(_drw("PSOIR")))

                        Next
                    End If
                End If

                'Qualités
                If tableQualites.Rows.Count > 0 Then
                    If MessageBox.Show("Voulez-vous ajouter les qualités en provenance de ARD à celles de LorbeVo ?", Application.ProductName & " - RECUPERATION ARD", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        For Each _drw In tableQualites.Rows
                            ' The quality type depends on FONCTIONNEMENT: Forfait, wallet or
                            ' occasional (linked to a tariff when one is found by name), and
                            ' anything else with no type.
                            Select Case (_drw("FONCTIONNEMENT").ToString.ToUpper)
                                Case "Forfait".ToUpper
                                    AjouterQualite(_drw("NOM"), tsIdWcddCongeService.aucun, tsIdleTypeQualite.Forfait, tsIdleTypeFacturation.aucun)
                                    Exit Select
                                Case "Porte-monnaie".ToUpper, "Occasionnel".ToUpper
                                    ' A positive id from the name lookup is passed as the fourth
                                    ' argument together with the hors-forfait type; zero or less
                                    ' falls back to the same call as the default case.
                                    Dim cptTarif As Integer = VELRELIA.Global.Data.GetTarifId(_drw("NOM"), False)
                                    If (cptTarif > 0) Then
                                        'Un tarif existe => on modifie la qualité
                                        AjouterQualite(_drw("NOM"), tsIdWcddCongeService.aucun, tsIdleTypeQualite.horsforfait, cptTarif)
                                    Else
                                        'Le tarif n'existe pas => on crée un tarif avec cette qualité
                                        AjouterQualite(_drw("NOM"), tsIdWcddCongeService.aucun, tsIdleTypeQualite.aucun, tsIdleTypeFacturation.aucun)
                                    End If

                                    Exit Select
                                Case Else
                                    AjouterQualite(_drw("NOM"), tsIdWcddCongeService.aucun, tsIdleTypeQualite.aucun, tsIdleTypeFacturation.aucun)
                                    Exit Select
                            End Select

                        Next
                    End If
                End If
            End If
            ' Set before returning, and also in the Catch, so callers see the flag raised whatever
            ' the outcome.
            _InsertionCategoriesARD_faite = True
            Return True
        Catch ex As Exception
            Windows.Forms.MessageBox.Show("Une erreur est survenue lors de l'insertion des qualités / tarifs de ARD." & _
                                          vbNewLine & vbNewLine & _
                                          "L'importation doit se terminer" & vbNewLine & vbNewLine & vbNewLine & "Détail de l'erreur :" & vbNewLine & _
                                          ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' The flag is raised even on failure, while the False result tells the caller the
            ' insertion did not complete.
            _InsertionCategoriesARD_faite = True
            Return False
        End Try

    End Function
End Module
