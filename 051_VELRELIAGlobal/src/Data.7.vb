' Holds database maintenance routines of the shared Data class. The first converts stored RIB
' codes to IBAN/BIC for host, DTG and establishment bank records. The second deletes host
' restaurant rights that only repeat the regime default. The third prepares a sale article and its
' accounts. Each routine builds SQL by string concatenation, runs it through Variables.BDD, shows
' the BDD error message and returns False on the first failed statement. The conversion normalises
' RIB text, reads three row sets into one DataSet, downloads BIC codes only when some row needs
' converting, then writes IBAN/BIC back row by row and logs failures to a desktop CSV.
Imports VELRELIA.Conversion.Convert
Imports System.IO

Partial Public Class Data

    ''' <summary>
    ''' Transforme tout les Rib en Iban et Bic
    ''' </summary>
    ''' <param name="bQueRibSansIbanBic">Si True, vérifie s'il n'existe pas déjà un Iban ou un Bic avant de convertir leRib.</param>
    Public Shared Function TransformerRibEnIbanBic(ByVal bQueRibSansIbanBic As Boolean) As Boolean

        ' One DataSet collects three tables, RIBHote, RIBTG and RIBEtab, filled by the three
        ' selects below and read by name in the count check and the three conversion loops.
        Dim objResult As New DataSet

        ' ========================================================================================
        ' * On commence par nettoyer tout le RIB pour ne garder que ce qui suit le signe '='.
        ' * Cela permet de comprendre les Ribs avec ou sans guillemets comme ci-dessous :
        ' * =0000000000 -> version 46 IDF
        ' * =122        -> version 46 Nancy
        ' * 0000000000
        ' ========================================================================================
        Dim sSql As String = "  UPDATE TSC_HoteRib" &
                             " SET HoteRib_Rib = SUBSTRING(HoteRib_Rib FROM 3 FOR (LENGTH(HoteRib_Rib)-3))" &
                             " WHERE HoteRib_Rib LIKE '=%';" & vbCrLf
        ' The same trimming is applied to the DTG table. SUBSTRING FROM 3 FOR LENGTH-3 drops the
        ' first two characters and the last one: for example, ="12345" (8 characters) becomes
        ' 12345, read from position 3 for 5 characters.
        sSql = sSql & " UPDATE TSC_DiskTg " &
                      " SET HoteRib_Rib = SUBSTRING(HoteRib_Rib FROM 3 FOR (LENGTH(HoteRib_Rib)-3))" &
                      " WHERE HoteRib_Rib LIKE '=%';" & vbCrLf
        ' Both UPDATE statements go out as one semicolon-separated batch. A failure stops the
        ' function before any RIB is read, so no conversion runs on untrimmed text.
        If (Variables.BDD.ExecuteUpdate(sSql, False) = False) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' ========================================================================================
        ' * Récupération de tout les Rib pour les convertir.
        ' * Rib des Hotes
        ' ========================================================================================
        sSql = " SELECT HoteRib_Id, TSC_HoteRib.Hote_Id, (Hote_Elenom || ' ' || Hote_Elepre) AS NomPrenom, HoteRib_Rib "
        sSql = sSql & " FROM TSC_HoteRib "
        sSql = sSql & "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = TSC_HoteRib.Hote_Id "
        ' Null or blank RIBs are excluded, so every row reaching the loop has some text to cut.
        sSql = sSql & " WHERE HoteRib_Rib IS NOT Null AND LENGTH(TRIM(HoteRib_Rib)) > 0 "
        ' When the flag is set, only rows with both IBAN and BIC empty are taken. Otherwise
        ' existing IBAN/BIC values are recomputed and overwritten.
        If bQueRibSansIbanBic = True Then
            sSql = sSql & " AND (HoteRib_Iban IS NULL OR LENGTH(TRIM(HoteRib_Iban)) = 0) "
            sSql = sSql & " AND (HoteRib_Bic  IS NULL OR LENGTH(TRIM(HoteRib_Bic )) = 0) "
        End If
        ' Hosts flagged Cmc7 = True are left out. This filter is applied to the host table only,
        ' not to the DTG or establishment queries.
        sSql = sSql & "   AND (HoteRib_Cmc7 IS NULL OR HoteRib_Cmc7 = False) "
        If (Variables.BDD.ExecuteSelect(sSql, "RIBHote", objResult, False) = False) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' Rib des DTG
        sSql = " SELECT DiskTg_id, TSC_DiskTg.Hote_Id, (Hote_Elenom || ' ' || Hote_Elepre) AS NomPrenom, HoteRib_Rib "
        sSql = sSql & " FROM TSC_DiskTg "
        sSql = sSql & "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = TSC_DiskTg.Hote_Id "
        sSql = sSql & " WHERE HoteRib_Rib IS NOT Null AND LENGTH(TRIM(HoteRib_Rib)) > 0 "
        If bQueRibSansIbanBic = True Then
            sSql = sSql & " AND (HoteRib_Iban IS NULL OR LENGTH(TRIM(HoteRib_Iban)) = 0) "
            sSql = sSql & " AND (HoteRib_Bic  IS NULL OR LENGTH(TRIM(HoteRib_Bic )) = 0) "
        End If
        ' The select returns the id as DiskTg_id while the update loop reads DiskTg_Id. DataRow
        ' column lookup is case-insensitive, so both name the same column.
        If (Variables.BDD.ExecuteSelect(sSql, "RIBTG", objResult, False) = False) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ''Rib des Etablcissements
        sSql = " SELECT EtabRib_Id, TSC_EtabRib.Etab_Id, Etab_Nom, EtabRib_Num_Tresor "
        sSql = sSql & " FROM TSC_EtabRib "
        sSql = sSql & "   INNER JOIN TSF_Etab ON TSF_Etab.Etab_Id = TSC_EtabRib.Etab_Id "
        ' Unlike hosts and DTG, establishments are selected when either the IBAN or the BIC is
        ' empty, whatever the flag.
        sSql = sSql & " WHERE EtabRib_Num_Tresor IS NOT Null AND LENGTH(TRIM(EtabRib_Num_Tresor)) > 0 "
        sSql = sSql & "   AND ( "
        sSql = sSql & "         (EtabRib_Iban IS NULL OR LENGTH(TRIM(EtabRib_Iban)) = 0 )"
        sSql = sSql & "       OR "
        sSql = sSql & "         (EtabRib_Bic IS NULL OR LENGTH(TRIM(EtabRib_Bic)) = 0 )"
        sSql = sSql & "       ) "
        If bQueRibSansIbanBic = True Then
            ' Appending AND False makes this query match no rows when the flag is set. The select
            ' still runs under the RIBEtab name that the count check and the third loop read.
            sSql = sSql & " AND False "
        End If
        If (Variables.BDD.ExecuteSelect(sSql, "RIBEtab", objResult, False) = False) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' Vérification qu'il y a bien besoin de convertir,
        ' sinon arrêt de la fonction
        If objResult.Tables("RIBHote").Rows.Count = 0 AndAlso objResult.Tables("RIBTG").Rows.Count = 0 AndAlso objResult.Tables("RIBEtab").Rows.Count = 0 Then
            Return True
        End If

        ' ========================================================================================
        ' * Initialisation des codes BIC.
        ' * Cette fonction récupère automatiquement le fichier de liste des codes BIC sur internet.
        ' * Il est donc obligatoire d'être connecté à Internet.
        ' ========================================================================================
        If Not IBAN.InitialiserCodesBIC(True) Then
            MessageBox.Show("Erreur de récupération du fichier contenant les codes BIC servant à convertir les RIB en IBAN/BIC." & vbCrLf & vbCrLf & "Veuillez vérifier votre connexion à internet.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' ========================================================================================
        ' * Convertion des Ribs trouvés.
        ' * A chaque fois on vérifie que le Bic est trouvé et que l'Iban correspondant est bien valide.
        ' ========================================================================================
        Dim sRectificationBic As String = ""
        ' sRectificationBic, sIban and sBic are shared by all three loops. Each lookup overwrites
        ' them before use, so no value carries over from one row to the next.
        Dim sIban As String = ""
        Dim sBic As String = ""

        ' The report name depends on the flag, so a run limited to unconverted RIBs does not
        ' overwrite the report of a full run.
        Dim sFic As String = "Erreur de Rib vers IBAN-BIC.csv"
        If bQueRibSansIbanBic = True Then
            sFic = "Erreur de Rib vers IBAN-BIC - pour les non déjà convertis.csv"
        End If
        ' The report is written to the current user's desktop, and its name is shown to the user
        ' at the end.
        Dim sFichier As String = System.Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & "\" & sFic
        Dim iNbRibNonConvertis As Integer = 0
        ' A single writer variable is reused, but a new StreamWriter is opened and closed for the
        ' header and for every logged line.
        Dim objWriter As StreamWriter = Nothing

        ' Deleting a leftover report means the file exists at the end only if this run logged at
        ' least one failure. The final warning relies on that.
        If File.Exists(sFichier) Then
            File.Delete(sFichier)
        End If

        For Each objLigne As DataRow In objResult.Tables("RIBHote").Rows

            ' Insertion du code BIC (2 derniers chiffres du générique)
            If objLigne("HoteRib_Rib").ToString.Length > 10 Then
                ' The first 10 characters of the RIB, the bank and branch codes, are used to look
                ' up the BIC. On success the lookup fills sRectificationBic and sBic, which are
                ' then used for this row. In this host loop a RIB must be longer than 10
                ' characters, while the DTG and establishment loops accept exactly 10.
                If IBAN.GetBICPaysDepuisBanqueGuichet(objLigne("HoteRib_Rib").substring(0, 10), sRectificationBic, sBic) Then

                    ' The IBAN is computed from the whole RIB together with the rectification
                    ' value returned by the BIC lookup just before.
                    sIban = IBAN.GetIBANDepuisRIB(objLigne("HoteRib_Rib"), sRectificationBic)

                    ' An empty IBAN or BIC aborts the whole conversion, not just this row. Rows
                    ' already updated earlier in the run are not undone by this function.
                    If sIban Is Nothing OrElse sIban.Length = 0 Then
                        MessageBox.Show("Erreur de conversion du RIB '" & objLigne("HoteRib_Rib") & "' de " & objLigne("NomPrenom") & " en IBAN.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If

                    If sBic Is Nothing OrElse sBic.Length = 0 Then
                        MessageBox.Show("Erreur de détermination du code BIC depuis le RIB '" & objLigne("HoteRib_Rib") & "' de " & objLigne("NomPrenom") & ".", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If

                    ' Mise à jour d'Iban et Bic pour les Ribs Hote
                    sSql = "  UPDATE TSC_HoteRib "
                    sSql = sSql & " SET "
                    sSql = sSql & "   HoteRib_Iban = " & ToTxtBDD(sIban) & ", "
                    sSql = sSql & "   HoteRib_Bic  = " & ToTxtBDD(sBic)
                    ' The id is concatenated without quotes because HoteRib_Id is numeric. Each
                    ' row gets its own UPDATE statement.
                    sSql = sSql & " WHERE HoteRib_Id = " & objLigne("HoteRib_Id")

                    If (Variables.BDD.ExecuteUpdate(sSql, False) = False) Then
                        MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                    ' Continue For skips the logging block. Reaching that block means the RIB was
                    ' too short or the BIC lookup returned False.
                    Continue For
                End If
            End If

            ' The header is written only when the file does not exist yet, so it appears once,
            ' before the first failed row of whichever loop fails first.
            If Not File.Exists(sFichier) Then


                ' Encoding.Default writes in the system's ANSI code page rather than UTF-8. The
                ' False argument creates or truncates the file.
                objWriter = New StreamWriter(sFichier, False, System.Text.Encoding.Default)
                objWriter.WriteLine("Le RIB des personnes suivantes n'a pas donné un couple IBAN/BIC correct.")
                objWriter.WriteLine("Veuillez vérifier ces codes (en redemandant l'IBAN/BIC aux parents).")
                objWriter.WriteLine("")
                ' The header is semicolon-separated and each value is wrapped in double quotes. A
                ' doubled quote in the VB literal yields one quote, giving "NomPrenom";"RIB".
                objWriter.WriteLine("""NomPrenom"";""RIB""")
                objWriter.Flush()
                objWriter.Close()
            End If

            ' Append mode adds one quoted line per failed row. The writer is closed each time, so
            ' the file stays complete even if a later row aborts the function.
            objWriter = New StreamWriter(sFichier, True, System.Text.Encoding.Default)
            objWriter.WriteLine("""" & objLigne("NomPrenom") & """;""" & objLigne("HoteRib_Rib") & """")
            objWriter.Flush()
            objWriter.Close()
            ' The count of logged rows, across all three loops, feeds the singular or plural
            ' wording of the final message.
            iNbRibNonConvertis += 1
        Next

        ' Same flow as the host loop, applied to TSC_DiskTg rows. Success updates the row and
        ' continues. Failure appends the row to the shared report.
        For Each objLigne As DataRow In objResult.Tables("RIBTG").Rows

            ' Insertion du code BIC (2 derniers chiffres du générique)
            If objLigne("HoteRib_Rib").ToString.Length >= 10 Then
                If IBAN.GetBICPaysDepuisBanqueGuichet(objLigne("HoteRib_Rib").substring(0, 10), sRectificationBic, sBic) Then

                    sIban = IBAN.GetIBANDepuisRIB(objLigne("HoteRib_Rib"), sRectificationBic)

                    If sIban Is Nothing OrElse sIban.Length = 0 Then
                        MessageBox.Show("Erreur de conversion du RIB '" & objLigne("HoteRib_Rib") & "' de " & objLigne("NomPrenom") & " en IBAN.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If

                    If sBic Is Nothing OrElse sBic.Length = 0 Then
                        MessageBox.Show("Erreur de détermination du code BIC depuis le RIB '" & objLigne("HoteRib_Rib") & "' de " & objLigne("NomPrenom") & ".", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If

                    ' Mise à jour d'Iban et Bic pour les Ribs DTG
                    sSql = "  UPDATE TSC_DiskTg "
                    sSql = sSql & " SET "
                    sSql = sSql & "   HoteRib_Iban = " & ToTxtBDD(sIban) & ", "
                    sSql = sSql & "   HoteRib_Bic  = " & ToTxtBDD(sBic)
                    ' DiskTg_Id is read from the column selected as DiskTg_id, resolved by the
                    ' case-insensitive lookup.
                    sSql = sSql & " WHERE DiskTg_Id = " & objLigne("DiskTg_Id")

                    If (Variables.BDD.ExecuteUpdate(sSql, False) = False) Then
                        MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                    Continue For

                End If
            End If
            If Not File.Exists(sFichier) Then


                objWriter = New StreamWriter(sFichier, False, System.Text.Encoding.Default)
                objWriter.WriteLine("Le RIB des personnes suivantes n'a pas donné un couple IBAN/BIC correct.")
                objWriter.WriteLine("Veuillez vérifier ces codes (en redemandant l'IBAN/BIC aux parents).")
                objWriter.WriteLine("")
                objWriter.WriteLine("""NomPrenom"";""RIB""")
                objWriter.Flush()
                objWriter.Close()
            End If

            objWriter = New StreamWriter(sFichier, True, System.Text.Encoding.Default)
            objWriter.WriteLine("""" & objLigne("NomPrenom") & """;""" & objLigne("HoteRib_Rib") & """")
            objWriter.Flush()
            objWriter.Close()
            iNbRibNonConvertis += 1
        Next

        ' Establishments use EtabRib_Num_Tresor as the RIB source and Etab_Nom in messages,
        ' instead of the host name.
        For Each objLigne As DataRow In objResult.Tables("RIBEtab").Rows
            ' Insertion du code BIC (2 derniers chiffres du générique)
            If objLigne("EtabRib_Num_Tresor").ToString.Length >= 10 Then
                If IBAN.GetBICPaysDepuisBanqueGuichet(objLigne("EtabRib_Num_Tresor").substring(0, 10), sRectificationBic, sBic) = True Then

                    sIban = IBAN.GetIBANDepuisRIB(objLigne("EtabRib_Num_Tresor"), sRectificationBic)

                    If sIban Is Nothing OrElse sIban.Length = 0 Then
                        MessageBox.Show("Erreur de conversion du RIB '" & objLigne("EtabRib_Num_Tresor") & "' de l'établissement " & objLigne("Etab_Nom") & " en IBAN.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If

                    If sBic Is Nothing OrElse sBic.Length = 0 Then
                        MessageBox.Show("Erreur de détermination du code BIC depuis le RIB '" & objLigne("EtabRib_Num_Tresor") & "' de l'établissement " & objLigne("Etab_Nom") & ".", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If

                    ' Mise à jour d'Iban et Bic pour les Ribs des établissements
                    sSql = "  UPDATE TSC_EtabRib "
                    sSql = sSql & " SET "
                    sSql = sSql & "   EtabRib_Iban = " & ToTxtBDD(sIban) & ", "
                    sSql = sSql & "   EtabRib_Bic  = " & ToTxtBDD(sBic)
                    sSql = sSql & " WHERE EtabRib_Id = " & objLigne("EtabRib_Id")

                    If (Variables.BDD.ExecuteUpdate(sSql, False) = False) Then
                        MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                    Continue For

                End If
            End If

            If Not File.Exists(sFichier) Then


                objWriter = New StreamWriter(sFichier, False, System.Text.Encoding.Default)
                objWriter.WriteLine("Le RIB des personnes suivantes n'a pas donné un couple IBAN/BIC correct.")
                objWriter.WriteLine("Veuillez vérifier ces codes (en redemandant l'IBAN/BIC aux parents).")
                objWriter.WriteLine("")
                objWriter.WriteLine("""NomPrenom"";""RIB""")
                objWriter.Flush()
                objWriter.Close()
            End If

            objWriter = New StreamWriter(sFichier, True, System.Text.Encoding.Default)
            ' The name column is prefixed with "Etablissement : " so establishment rows can be
            ' told apart from host rows in the same report.
            objWriter.WriteLine("""Etablissement : " & objLigne("Etab_Nom") & """;""" & objLigne("EtabRib_Num_Tresor") & """")
            objWriter.Flush()
            objWriter.Close()
            iNbRibNonConvertis += 1
        Next

        ' The file exists here only if a failure was logged in this run, because any earlier copy
        ' was deleted at the start.
        If File.Exists(sFichier) Then
            Dim sMessage As String = ""
            ' Singular and plural wordings are chosen from the failure count, for example 1 gives
            ' "1 RIB n'a pas pu" and 3 gives "3 RIB n'ont pas pu".
            If iNbRibNonConvertis = 1 Then
                sMessage = "1 RIB n'a pas pu être converti en couple IBAN/BIC."
            Else
                sMessage = iNbRibNonConvertis & " RIB n'ont pas pu être convertis en couple IBAN/BIC."
            End If

            sMessage = sMessage & vbCrLf & vbCrLf & "Un fichier contenant la liste va s'ouvrir."
            sMessage = sMessage & vbCrLf & "(Il est sur votre bureau sous le nom '" & sFic & "')."
            sMessage = sMessage & vbCrLf & vbCrLf & "ATTENTION !!!"
            sMessage = sMessage & vbCrLf & "VOUS DEVEZ CORRIGER CES ANOMALIES MANUELLEMENT."
            MessageBox.Show(sMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)

            ' Process.Start on the CSV path opens it with the application associated with .csv
            ' files. The following Sleep blocks the calling thread for 3 seconds before True is
            ' returned.
            System.Diagnostics.Process.Start(sFichier)
            ' Allow the process to run for 3000 millieconds. 
            System.Threading.Thread.Sleep(3000)
        End If

        ' True is returned even when some RIBs were only logged, because unconverted rows are
        ' reported, not treated as errors.
        Return True
    End Function

    ''' <summary>
    ''' Nettoyer les droits-resto redondant, qui sont entrés dans TSF_HoteDroitResto car existant dans TSF_RegimeDroitResto
    ''' </summary>
    Public Shared Function V46_NettoyerHoteDroitsResto() As Boolean

        ' Voir quels sont les droits-resto inutiles
        Dim objResult As New DataSet
        ' Right rows are grouped per host, application, host regime and regime default right.
        ' group_concat gathers every right id the host holds for that application as text. The
        ' LEFT JOIN keeps groups whose regime has no default, leaving DroitResto_Id null.
        Dim sSql As String = "  SELECT TSF_HoteDroitResto.Hote_Id, TSF_DroitResto.Appli_Id, TSF_Hote.Regime_Id, Droit_Defaut.DroitResto_Id, group_concat(TSF_HoteDroitResto.DroitResto_Id::text) AS lst_DroitResto_Id"
        sSql = sSql & " FROM TSF_HoteDroitResto"
        sSql = sSql & "   INNER JOIN TSF_Hote on TSF_Hote.Hote_Id = TSF_HoteDroitResto.Hote_Id"
        sSql = sSql & "   INNER JOIN TSF_DroitResto on TSF_DroitResto.DroitResto_Id = TSF_HoteDroitResto.DroitResto_Id"
        sSql = sSql & "   LEFT JOIN "
        sSql = sSql & "   ("
        sSql = sSql & "     SELECT TSF_DroitResto.Appli_Id, TSF_RegimeDroitResto.Regime_Id, TSF_RegimeDroitResto.DroitResto_Id"
        sSql = sSql & "     FROM TSF_RegimeDroitResto"
        sSql = sSql & "       INNER JOIN TSF_DroitResto on TSF_DroitResto.DroitResto_Id = TSF_RegimeDroitResto.DroitResto_Id"
        sSql = sSql & "   ) AS Droit_Defaut on Droit_Defaut.Appli_Id = TSF_DroitResto.Appli_Id and Droit_Defaut.Regime_Id = TSF_Hote.Regime_Id"
        ' Grouping by the default right id too means one group per host and application when the
        ' regime has at most one default for that application.
        sSql = sSql & " GROUP BY TSF_HoteDroitResto.Hote_Id, TSF_DroitResto.Appli_Id, TSF_Hote.Regime_Id, Droit_Defaut.DroitResto_Id"
        If (Variables.BDD.ExecuteSelect(sSql, "DroitsResto", objResult, False) = False) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        Dim sDelete As String = ""
        For Each objLigne As DataRow In objResult.Tables("DroitsResto").Rows
            ' A group is redundant only when its concatenated list equals the single default id.
            ' For example, a host holding right 7 whose regime default is 7 gives "7" = "7" and is
            ' deleted. Holding 7 and 9 produces a longer list and is kept. A null default gives an
            ' empty string and never matches.
            If objLigne("DroitResto_Id").ToString.Trim = objLigne("lst_DroitResto_Id").ToString.Trim Then
                'Le juste droit resto se trouve en double (né de la version 44 ou 44.5)
                If sDelete.Length > 0 Then sDelete = sDelete & ","
                ' Pairs are collected as row-value tuples, for example (12,7),(15,7), for a single
                ' DELETE.
                sDelete = sDelete & "(" & objLigne("Hote_Id") & "," & objLigne("DroitResto_Id") & ")"
            End If
        Next

        ' No DELETE is sent when no redundant pair was found.
        If sDelete.Length > 0 Then
            ' Supprimer les droits-resto redondant
            sSql = "  DELETE FROM TSF_HoteDroitResto "
            ' The row-value IN list removes exactly the collected (Hote_Id, DroitResto_Id) pairs,
            ' using one statement for all hosts.
            sSql = sSql & " WHERE (Hote_Id, DroitResto_Id) IN (" & sDelete & ")"
            If (Variables.BDD.ExecuteDelete(sSql, False) = False) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        End If

        Return True
    End Function

    ' ============================================================================================
    ' * Prépare les comptes et soldes pour la gestion des articles à vendre.
    ' * Requis pour la version 47.
    ' ============================================================================================
    Public Shared Function V47_PreparerComptesEtSoldesArticleAVendre() As Boolean

        ' Creates the BADGE article with sale price 500. Helpers return -1 on failure, hence the
        ' check for values below 1. Each step's id feeds a later step, so the order cannot change.
        ' A failure here stops the sequence, but steps already done are not undone.
        Dim iidArticleBadge As Integer = Creer_ArticleAVendre("BADGE", "Badge", 500)
        If iidArticleBadge < 1 Then
            Return False
        End If

        ' Créer le compte de contrepartie de vente des articles
        Dim iIdCptContrepartieVente As Integer = Journal.InsertCompte("Caisse Article", "70888", True)
        If iIdCptContrepartieVente < 1 Then
            Return False
        End If

        ' Finds an unlinked class-4 account labelled Badges, preferring code 47182, or creates
        ' one. Its id is used both for the link and for the balance consumption.
        Dim iIdCptRembourement As Integer = RecupererCompte4_ArticleAVendre("Badges", "47182")
        If iIdCptRembourement < 1 Then
            Return False
        End If

        ' Créer TSC_CptAffect, liaison entre Compte4 remboursement et Compte4 vente ArticleAVendre
        If (AjouterLiaisonCpt_ArticleAVendre(iIdCptRembourement, iIdCptContrepartieVente) = False) Then
            Return False
        End If

        ' Consommer TSC_SoldeCompte solde positif (non rendus) Compte4 remboursement
        If (ConsommerSoldesPositifs_ArticleAVendre(iIdCptRembourement, iIdCptContrepartieVente, iidArticleBadge) = False) Then
            Return False
        End If

        ' True is reached only when article creation, account creation, account lookup, linking
        ' and balance consumption have all succeeded.
        Return True
    End Function

    ''' <summary>
    ''' Creates an article row and returns its new id, or -1 after showing the database error.
    ''' </summary>
    Private Shared Function Creer_ArticleAVendre(ByVal sCode As String, ByVal sNom As String, ByVal iPrixVente As Integer) As Integer

        ' Calcule l'identifiant
        Dim objResult As New DataSet
        ' The id comes from the database NextId function for ART_Article, run through
        ' ExecuteStoredProcedure, rather than from an auto-increment column.
        If (Variables.BDD.ExecuteStoredProcedure("SELECT NextId('ART_Article')", objResult, False) = False) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End If
        ' The id is read from the first cell of the first returned row.
        Dim iIdArticle As Integer = CInt(objResult.Tables(0).Rows(0)(0))

        ' Insère l'article à vendre
        Dim sSql As String = "INSERT INTO ART_Article "
        sSql = sSql & "(Article_Id, Article_Code, Article_Nom, Article_Prix_Vente, Article_Prix_Revient, Tva_Id) "
        sSql = sSql & "VALUES ("
        sSql = sSql & iIdArticle & ", "
        sSql = sSql & ToTxtBDD(sCode) & ", "
        sSql = sSql & ToTxtBDD(sNom) & ", "
        sSql = sSql & iPrixVente & ", "
        ' Cost price and VAT id are stored as Null. Only code, name and sale price are set.
        sSql = sSql & "Null, "
        sSql = sSql & "Null "
        sSql = sSql & ")"
        If (Variables.BDD.ExecuteInsert(sSql, False) = False) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End If

        ' The id computed before the insert is returned, so the caller does not need to query it
        ' again.
        Return iIdArticle
    End Function

    ''' <summary>
    ''' Returns a refund account id in three tiers: label and code both matching, then label only,
    ''' then a newly created account. Errors return -1.
    ''' </summary>
    Private Shared Function RecupererCompte4_ArticleAVendre(ByVal sLibelle As String, ByVal sCptAffect As String) As Integer

        ' Cherche d'abord libellé et compte affecté exacts
        Dim sSql As String = "  SELECT Compte_Id "
        sSql = sSql & " FROM TSC_Compte "
        ' Only accounts whose code starts with 4 are considered.
        sSql = sSql & " WHERE Compte_Cpt_Affect Like '4%' "
        sSql = sSql & "   AND Compte_Lib = " & ToTxtBDD(sLibelle)
        sSql = sSql & "   AND Compte_Cpt_Affect = " & ToTxtBDD(sCptAffect)
        ' Accounts already present in TSC_CptAffect are excluded, so the returned account is not
        ' already linked.
        sSql = sSql & "   AND Compte_Id NOT IN (SELECT Compte_Id FROM TSC_CptAffect) "

        Dim objResult As New DataSet
        If (Variables.BDD.ExecuteSelect(sSql, "Compte4", objResult, False) = False) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End If

        ' If several accounts match, the first row returned is used.
        If objResult.Tables(0).Rows.Count > 0 Then
            Return CInt(objResult.Tables(0).Rows(0)(0))
        End If

        ' Sinon cherche le libellé
        sSql = "  SELECT Compte_Id "
        ' The second tier drops the code condition, so an existing account labelled Badges with a
        ' different class-4 code is reused.
        sSql = sSql & " FROM TSC_Compte "
        sSql = sSql & " WHERE Compte_Cpt_Affect Like '4%' "
        sSql = sSql & "   AND Compte_Lib = " & ToTxtBDD(sLibelle)
        sSql = sSql & "   AND Compte_Id NOT IN (SELECT Compte_Id FROM TSC_CptAffect) "

        ' A fresh DataSet makes Tables(0) hold only this query's result, not the first query's.
        objResult = New DataSet
        If (Variables.BDD.ExecuteSelect(sSql, "Compte4", objResult, False) = False) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End If

        ' Reaching the creation step means neither lookup found an unlinked class-4 account with
        ' this label.
        If objResult.Tables(0).Rows.Count > 0 Then
            Return CInt(objResult.Tables(0).Rows(0)(0))
        End If

        ' Sinon créer le compte 4 de remboursement
        Return Journal.InsertCompte(sLibelle, sCptAffect, True)
    End Function

End Class
