' Checks import data before and after pupil records are imported: regimes must already exist when
' they are imported, and a chosen field must hold a value unique to one pupil. The before-import
' check reads existing non-deleted values from the database and merges in the selected rows of
' oImport._dtImportFinal. It then sorts all values and scans for runs of equal values, and the
' user may deselect the offending rows and get a duplicates file on the desktop. The after-import
' check lets the database group and count the values. Both rely on the shared globals oImport and
' BDD and apply the same value filter.
Option Strict Off
Option Explicit On

Imports System.IO
Imports VELRELIA.Global
Imports VELRELIA.Environnement
Imports VELRELIA.Conversion.Convert
Imports Infragistics.Win.UltraWinGrid
Imports VELRELIA.Affichage


Partial Module modFunctions

#Region "Fonctions Spéciales"

    '*********************************************************************
    'Vérifier que la config TS a été faite
    '*********************************************************************
    Public Function IsConfigTSOk() As Boolean
        ' Returns True without querying when Regime_Lib is not among the selected import fields;
        ' otherwise TSF_Regime must hold at least one row.
        Dim sRequest As String = String.Empty
        Dim dsResult As DataSet = New DataSet

        'Si les régimes sont importés
        If oImport.ListFieldsSelect.Contains("Regime_Lib") Then
            'Vérifier que les régimes de l'établissement sont importés
            If BDD.ExecuteSelect("SELECT Regime_Id FROM TSF_Regime", "Regime", dsResult) = False Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' Exit Function returns the Boolean default, False, so a failed query counts as a
                ' failed check.
                Exit Function
            End If

            'Exit if no result
            If dsResult.Tables("Regime").Rows.Count = 0 Then
                MessageBox.Show(rmMessage.GetString("frmMain.MsgBoxConfigRegime"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If
        End If

        'Tout est OK 
        Return True
    End Function
#End Region

#Region "IsChampUniqueAvantImport"
    ''' <summary>
    ''' Returns True when no duplicate is found, or when the user agrees to deselect the duplicates
    ''' and the file is written. Returns False on a query failure, a refusal or a file error. With
    ''' bParEtab, establishment columns are selected, filled and used in the sort and the report.
    ''' </summary>
    Public Function IsChampUniqueAvantImport(ByVal sLibelleChamp As String, ByVal sNomChamp As String, Optional ByVal sDefaultValue As String = "", Optional ByVal bParEtab As Boolean = False) As Boolean
        Dim bExists As Boolean
        Dim sRequest As String = ""
        Dim dsResult As DataSet = New DataSet
        Dim dr, drr As DataRow
        Dim drSearch() As DataRow
        Dim sValue As String
        Dim sExistingValue As String

        ' Rows from the database are tagged 'ts' and rows added from the import are tagged 'file'.
        ' The NewRow calls below fill exactly these columns, so the two lists must stay in step.
        sRequest = "  SELECT " & IIf(bParEtab, "TSF_Hote.Etab_Id, Etab_Nom, ", "") & "TSF_Hote.Hote_Id, " & sNomChamp & ", Hote_EleNom || ' ' || Hote_ElePre AS Nom, 'ts' as data "
        sRequest &= " FROM TSF_HoteInfos "
        sRequest &= "   INNER JOIN TSF_Hote ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id "
        sRequest &= "   INNER JOIN TSF_Etab ON TSF_Etab.Etab_Id = TSF_Hote.Etab_Id "

        ' The left join keeps hosts without a division, and the condition added further down drops
        ' hosts whose division is flagged Division_Sortante.
        If sNomChamp.Equals("HoteInfos_Elenoet") Then
            sRequest &= "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        End If

        ' Values are compared as text. Empty, '0' and the default value are never counted, here,
        ' in the file loop and in the scan below.
        sRequest &= " WHERE " & sNomChamp & "::text IS NOT Null "
        sRequest &= "   AND " & sNomChamp & "::text <> '' "
        sRequest &= "   AND " & sNomChamp & "::text <> " & ToTxtBDD(sDefaultValue) & " "
        sRequest &= "   AND " & sNomChamp & "::text <> '0' "
        sRequest &= "   AND Hote_Supprime = False "
        If sNomChamp.Equals("HoteInfos_Elenoet") Then
            sRequest &= " AND (TSF_Hote.Division_Id IS NULL OR TSF_Division.Division_Sortante = False)"
        End If
        sRequest &= " ORDER BY " & IIf(bParEtab, "Etab_Id, ", "") & sNomChamp

        If BDD.ExecuteSelect(sRequest, "ChampDoublon", dsResult) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End If

        bExists = False
        ' Ajouter les eleves provenant du fichier dans la table ChampDoublon
        For Each dr In oImport._dtImportFinal.Rows
            'Si la ligne est selectionnée en import
            If dr("Selection") = True Then
                'Comparaison par rapport à la ligne elle-même pour repérer les doublons au sein du fichier lui-même
                Select Case dr("EtatFiche")
                    ' A new pupil has no host yet, so its row gets Hote_Id 0 and is added only
                    ' when its value passes the same filter as the query.
                    Case StatusFiche.Nouvelle
                        'Vérification dans la liste des nouveaux par opposition avec la liste des élèves présents dans TS
                        'Si la valeur du champ n'est pas vide, on l'ajoute à la liste dont on verifie les doublons.
                        If dr(sNomChamp).ToString.Length > 0 AndAlso dr(sNomChamp).ToString <> "0" AndAlso dr(sNomChamp).ToString <> sDefaultValue Then
                            drr = dsResult.Tables("ChampDoublon").NewRow
                            If bParEtab Then
                                drr("Etab_Id") = oImport.Etab
                                drr("Etab_Nom") = oImport.EtabNom
                            End If
                            drr("Hote_Id") = 0
                            drr(sNomChamp) = dr(sNomChamp)
                            drr("Nom") = dr("Hote_Elenom") & " " & dr("Hote_Elepre")
                            drr("data") = "file"
                            dsResult.Tables("ChampDoublon").Rows.Add(drr)
                        End If

                    ' If the recognised pupil is already listed from the database, its stored
                    ' value is replaced by the file value instead of being listed twice. An empty
                    ' file value becomes an empty string, which the scan then skips.
                    Case StatusFiche.Reconnue
                        'Vérification dans la liste des élèves reconnus
                        bExists = False
                        For Each drr In dsResult.Tables("ChampDoublon").Rows
                            If drr("Hote_Id") = dr("Hote_Id") Then
                                'Mise à jour du champ pour les élèves déjà reconnus
                                drr(sNomChamp) = SiDbNull(dr(sNomChamp), RetourDbNull.EmptyString)
                                bExists = True
                                Exit For
                            End If
                        Next

                        ' The pupil was not in the query result, since its stored value was
                        ' filtered out, so it is added only if its file value is meaningful.
                        If bExists = False AndAlso dr(sNomChamp).ToString.Length > 0 AndAlso dr(sNomChamp).ToString <> "0" AndAlso dr(sNomChamp).ToString <> sDefaultValue Then
                            ' Ajout de l'élève venant du fichier uniquement si il ne vient pas de TS
                            drr = dsResult.Tables("ChampDoublon").NewRow
                            If bParEtab Then
                                drr("Etab_Id") = oImport.Etab
                                drr("Etab_Nom") = oImport.EtabNom
                            End If
                            drr("Hote_Id") = dr("Hote_Id")
                            drr(sNomChamp) = dr(sNomChamp)
                            drr("Nom") = dr("Hote_Elenom") & " " & dr("Hote_Elepre")
                            drr("data") = "file"
                            dsResult.Tables("ChampDoublon").Rows.Add(drr)
                        End If

                End Select
            End If
        Next

        ' Recherche des doublons
        drSearch = dsResult.Tables("ChampDoublon").Select("True", IIf(bParEtab, "Etab_Id ASC, ", "") & sNomChamp & " ASC")

        ' sValue holds the value of the current run of equal values, and sExistingValue holds the
        ' comma-separated names seen in that run.
        sValue = "" : sExistingValue = ""

        ' Construction du tableau des doublons
        Dim iNbDoublon As Integer = 0
        Dim iNbErreurs As Integer = 0
        Dim sListeErreurs As String = ""
        Dim iEtab As Integer = 0
        Dim dtErreurs As New DataTable()
        dtErreurs.Columns.Add("NomTS", GetType(String))
        dtErreurs.Columns.Add("NomFichier", GetType(String))
        dtErreurs.Columns.Add(sNomChamp, GetType(String))

        ' Sorting makes equal values adjacent, so each row matching the previous value extends a
        ' run. Example: values A, A, A, B. At B, iNbDoublon is 2, and the report reads "attribué à
        ' 3 personnes (n1, n2, n3)".
        For Each drr In drSearch

            If drr(sNomChamp).ToString = sValue AndAlso drr(sNomChamp).ToString.Length > 0 AndAlso drr(sNomChamp).ToString <> "0" AndAlso drr(sNomChamp).ToString <> sDefaultValue Then
                ' Valeurs trouvées une nouvelle fois
                iNbDoublon += 1
                ' Each extra row in a run becomes one error row. Its own name goes in the column
                ' for its origin, and the earlier names of the run go in the other column.
                If drr("data") = "file" Then
                    dtErreurs.Rows.Add(New String() {sExistingValue, drr("Nom"), sValue})
                Else
                    dtErreurs.Rows.Add(New String() {drr("Nom"), sExistingValue, sValue})
                End If
                sExistingValue &= ", " & drr("Nom")
                ' The establishment header is appended when a duplicate is first seen for a new
                ' Etab_Id. The run's summary line is appended later, so it follows the header.
                If bParEtab AndAlso iEtab <> drr("Etab_Id") Then sListeErreurs &= vbNewLine & "Etablissement '" & drr("Etab_Nom") & "' :" : iEtab = drr("Etab_Id")
            Else
                If iNbDoublon > 0 Then
                    ' Only the first 20 runs are listed, and "..." is added once the 20th is
                    ' counted. Later runs are still counted so that the check fails.
                    If iNbErreurs < 20 Then
                        sListeErreurs &= vbNewLine & " - " & sLibelleChamp & " '" & sValue & "' attribué à " & (iNbDoublon + 1) & " personnes (" & sExistingValue & ")"
                    End If
                    iNbErreurs += 1
                    If iNbErreurs = 20 Then sListeErreurs &= vbNewLine & "..."
                End If
                ' Each new value starts a run: the counter resets and the names restart with this
                ' row.
                sValue = drr(sNomChamp)
                iNbDoublon = 0
                sExistingValue = drr("Nom")
            End If
        Next

        ' The last run has no following row to close it, so it is reported here.
        If iNbDoublon > 0 Then
            If iNbErreurs < 20 Then
                sListeErreurs &= vbNewLine & " - " & sLibelleChamp & " '" & sValue & "' attribué à " & (iNbDoublon + 1) & " personnes (" & sExistingValue & ")"
            End If
            iNbErreurs += 1
            If iNbErreurs = 20 Then sListeErreurs &= vbNewLine & "..."
        End If

        If iNbErreurs > 0 Then
            ' The file name includes the establishment name. StreamWriter overwrites an existing
            ' file with that name on the desktop.
            Dim sFichierDoublons As String = "DoublonImport_" & oImport.EtabNom & ".txt"
            Dim sMsg As String = "Des erreurs dans le champ " & sLibelleChamp & " ont été détectées." & vbNewLine & vbNewLine
            sMsg &= "Ce champ devrait être unique d'un élève à un autre" & IIf(bParEtab, " au sein du même établissement", "") & ". "
            sMsg &= "Or les doublons suivants ont été repérés :" & sListeErreurs & vbNewLine & vbNewLine

            sMsg &= "Voulez-vous décocher et NE PAS TRAITER les personnes qui posent problème pour continuer l'import ?" & vbNewLine
            sMsg &= "Dans ce cas, un fichier des doublons (" & sFichierDoublons & ") sera créé sur le bureau."

            ' No is the default button; any answer other than Yes returns False.
            If MessageBox.Show(sMsg, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                Dim BaseFile As StreamWriter
                ' Ajout des doublons dans le fichier
                Try
                    BaseFile = New StreamWriter(Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & "\" & sFichierDoublons)
                    '  Création de l'entete :
                    BaseFile.WriteLine("NomDansFichier;NomDansLorbeVo;" & sNomChamp)

                    ' Ecriture du contenu
                    For Each dre As DataRow In dtErreurs.Rows
                        ' Apostrophes are doubled for the DataTable filter. The first import row
                        ' holding the value is deselected and the pair is written. Error rows
                        ' whose value matches no import row produce no line.
                        drSearch = oImport._dtImportFinal.Select(sNomChamp & " = " & "'" & dre(sNomChamp).ToString.Replace("'", "''") & "'")
                        If drSearch.Length > 0 Then
                            drSearch(0)("Selection") = False
                            BaseFile.WriteLine(dre("NomFichier") & ";" & dre("NomTS") & ";" & dre(sNomChamp))
                        End If
                    Next

                    BaseFile.Close()
                    Return True
                Catch ex As Exception
                    ' An error while writing the file returns False, so the import does not go on.
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End Try
            Else
                Return False
            End If
        End If

        Return True
    End Function
#End Region
#Region "IsChampUniqueApresImport"
    ''' <summary>
    ''' Runs after the import on the database alone. GROUP BY on the value, and on the establishment
    ''' when bParEtab is set, together with HAVING COUNT &gt; 1, returns only duplicated values
    ''' along with their count and names. Returns False when the query fails or a duplicate exists.
    ''' </summary>
    Public Function IsChampUniqueApresImport(ByVal sLibelleChamp As String, ByVal sNomChamp As String, ByVal sDefaultValue As String, ByVal bParEtab As Boolean) As Boolean
        Dim sRequest As String = ""
        Dim dsResult As DataSet = New DataSet

        sRequest = "  SELECT " & IIf(bParEtab, "TSF_Hote.Etab_Id, Etab_Nom, ", "") & sNomChamp & ", COUNT(TSF_HoteInfos.HoteInfos_Id) AS NbDoublons, GROUP_CONCAT(Hote_EleNom || ' ' || Hote_ElePre) AS NomDoublon "
        sRequest &= " FROM TSF_HoteInfos "
        sRequest &= "   INNER JOIN TSF_Hote ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id "
        sRequest &= "   INNER JOIN TSF_Etab ON TSF_Etab.Etab_Id = TSF_Hote.Etab_Id "

        If sNomChamp.Equals("HoteInfos_Elenoet") Then
            sRequest &= "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        End If

        ' Uses the same filter as the before-import query, so both checks ignore the same values.
        sRequest &= " WHERE " & sNomChamp & "::text IS NOT Null "
        sRequest &= "   AND " & sNomChamp & "::text <> '' "
        sRequest &= "   AND " & sNomChamp & "::text <> " & ToTxtBDD(sDefaultValue) & " "
        sRequest &= "   AND " & sNomChamp & "::text <> '0' "
        sRequest &= "   AND Hote_Supprime = False "

        If sNomChamp.Equals("HoteInfos_Elenoet") Then
            sRequest &= " AND (TSF_Hote.Division_Id IS NULL OR TSF_Division.Division_Sortante = False)"
        End If

        sRequest &= " GROUP BY " & IIf(bParEtab, "TSF_Hote.Etab_Id, Etab_Nom, ", "") & sNomChamp
        sRequest &= " HAVING COUNT(TSF_HoteInfos.HoteInfos_Id) > 1 "
        sRequest &= " ORDER BY " & IIf(bParEtab, "Etab_Id, ", "") & sNomChamp

        If BDD.ExecuteSelect(sRequest, "Doublon", dsResult) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End If

        ' Any returned row means a duplicate, so the user is told the import is cancelled and
        ' False is returned.
        If dsResult.Tables("Doublon").Rows.Count > 0 Then
            'Construction du tableau des doublons
            Dim sListeErreurs As String = ""
            Dim iNbErreurs As Integer = 0
            Dim iEtab As Integer = 0
            For Each dr As DataRow In dsResult.Tables("Doublon").Rows
                ' Rows are ordered by establishment, so each header is written once before its
                ' values.
                If bParEtab AndAlso iEtab <> dr("Etab_Id") Then sListeErreurs &= vbNewLine & "Etablissement '" & dr("Etab_Nom") & "' :" : iEtab = dr("Etab_Id")
                sListeErreurs &= vbNewLine & " - " & sLibelleChamp & " '" & dr(sNomChamp) & "' attribué à " & dr("NbDoublons") & " personnes (" & dr("NomDoublon") & ")"
                iNbErreurs += 1
                ' The list stops after 20 entries with "..." because the message box only needs a
                ' sample.
                If iNbErreurs = 20 Then
                    sListeErreurs &= vbNewLine & "..."
                    Exit For
                End If
            Next

            MessageBox.Show("Après importation des élèves, des erreurs dans le champ " & sLibelleChamp & " ont été remarquées." & vbNewLine & vbNewLine _
                            & "Ce champ devrait être unique d'un élève à un autre" & IIf(bParEtab, " au sein du même établissement", "") & ". Or les doublons suivants ont été repérés :" & sListeErreurs & vbNewLine & vbNewLine _
                            & "L'importation est donc annulée." & vbNewLine _
                            & "Veuillez vérifier votre fichier source.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        Return True
    End Function
#End Region

End Module
