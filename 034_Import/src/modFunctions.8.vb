' Imports the selected rows of the final import table into the database and reports the outcome.
' The ELRETRA household-income validator checks every selected row before such an import, and the
' subsidy helper counts distinct attribution numbers for one claim. Import resets the shared
' cptFiche counters and opens one transaction. It inserts new rows and updates recognised ones,
' checks key fields for uniqueness before and after writing, and then commits or rolls back.
' AfficherRapportImport runs afterwards: it turns the counters and the shared Rapport into a
' summary and records an event. LogErreur sends a message to the trace file, a message box and the
' report.
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Windows.Forms
Imports System.Resources
Imports System.Math
Imports System.Drawing
Imports VELRELIA.Global
Imports VELRELIA.Config
Imports VELRELIA.Conversion
Imports VELRELIA.Affichage
Imports VELRELIA.Forms
Imports VELRELIA.Compta
Imports VELRELIA.Resto
Imports VELRELIA.Config.StatusFiche
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars
Imports System.Security.Cryptography.Xml
Imports VELRELIA.Global.Data
Imports harmonie = VELRELIA.Global.Data.Harmonie
Imports System.Text.RegularExpressions
Imports Microsoft.VisualBasic.FileIO
Imports System.Globalization.TextInfo

Partial Module modFunctions


#Region "Droits Constaté"

    ''' <summary>
    ''' Validates selected rows before a household-data ELRETRA import. Each faulty row gets a report
    ''' line. Returns False after one summary message if any row failed.
    ''' </summary>
    Public Function IsSaisieRevenuELRETRAValide() As Boolean

        ' Rebuilt for each row that reaches the ELRETRA lookup, together with a fresh DataSet.
        Dim s_Requete As String = ""
        Dim oDs As New DataSet
        Dim iErr As Integer = 0
        Dim oRowFichier As DataRow

        ' Rows whose Selection is not True are skipped entirely, so they neither raise errors nor
        ' reach the lookup.
        For Each oRowFichier In oImport._dtImportFinal.Rows

            If oRowFichier("Selection") = True Then

                ' A new pupil has no existing claim that could be updated, so the row is only
                ' reported.
                If oRowFichier("EtatFiche") = StatusFiche.Nouvelle Then

                    Rapport.Add(oRowFichier("Hote_EleNom") & " " & oRowFichier("Hote_ElePre") & " : Nouvel élève", Color.Red)
                    ' Errors accumulate as bit flags: 1 new pupil, 2 invalid income or QF, 4
                    ' invalid children count, 8 income without children, 16 children without
                    ' income, 32 no ELRETRA record. Each kind appears once in the summary, however
                    ' many rows hit it.
                    iErr = iErr Or 1

                Else

                    '----------------------------------------------------------------------------------------------------------------------------------
                    'Contrôle champs revenu et QF
                    '----------------------------------------------------------------------------------------------------------------------------------
                    If IsDBNull(oRowFichier("Creance_Revenu_Fiscal")) = False _
                    AndAlso oRowFichier("Creance_Revenu_Fiscal").ToString.Length > 0 Then

                        ' OrElse short-circuits, so the "<= 0" comparison runs only on numeric
                        ' text. For example, "abc" fails IsNumeric and "0" fails the comparison,
                        ' and both are reported.
                        If Not IsNumeric(oRowFichier("Creance_Revenu_Fiscal")) _
                        OrElse oRowFichier("Creance_Revenu_Fiscal") <= 0 Then

                            ' The label follows the UseRevenuFiscalAuLieuDeQF parameter, so the
                            ' same column is named as fiscal revenue or as family quotient.
                            Rapport.Add(oRowFichier("Hote_EleNom") & " " & oRowFichier("Hote_ElePre") & " : '" & oRowFichier("Creance_Revenu_Fiscal") & "' n'est pas un " & IIf(CBool(ListParametre("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur), "revenu fiscal", "quotient familial") & " valide", Color.Red)
                            iErr = iErr Or 2
                            ' Continue For skips the remaining checks and the ELRETRA lookup for this
                            ' row, so each row reports only its first problem.
                            Continue For
                        End If
                    End If

                    '----------------------------------------------------------------------------------------------------------------------------------
                    'Contrôle champ nb enfants à charge
                    'Les champs bourses sont importés uniquement si Nb enfants à charge rempli
                    '----------------------------------------------------------------------------------------------------------------------------------
                    If CBool(ListParametre("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur) Then

                        ' The children-count rules below run only when fiscal revenue is used. In
                        ' family-quotient mode the count column is not checked at all.
                        If IsDBNull(oRowFichier("Creance_Nb_Enfants_Charge")) = False _
                        AndAlso oRowFichier("Creance_Nb_Enfants_Charge").ToString.Length > 0 Then

                            ' Same pattern as the revenue check. A count of "0" or a negative
                            ' count is rejected.
                            If Not IsNumeric(oRowFichier("Creance_Nb_Enfants_Charge")) _
                            OrElse oRowFichier("Creance_Nb_Enfants_Charge") <= 0 Then

                                Rapport.Add(oRowFichier("Hote_EleNom") & " " & oRowFichier("Hote_ElePre") & " : '" & oRowFichier("Creance_Nb_Enfants_Charge") & "' n'est pas un nombre d'enfants à charge valide", Color.Red)
                                iErr = iErr Or 4
                                Continue For
                            End If
                        End If

                        ' Revenue and children count must be present together. For example,
                        ' revenue "18000" with an empty count sets flag 8.
                        If IsDBNull(oRowFichier("Creance_Revenu_Fiscal")) = False _
                        AndAlso oRowFichier("Creance_Revenu_Fiscal").ToString.Length > 0 Then

                            If IsDBNull(oRowFichier("Creance_Nb_Enfants_Charge")) _
                            OrElse oRowFichier("Creance_Nb_Enfants_Charge").ToString.Length = 0 Then

                                Rapport.Add(oRowFichier("Hote_EleNom") & " " & oRowFichier("Hote_ElePre") & " : contient un revenu mais pas le nombre d'enfants à charge", Color.Red)
                                iErr = iErr Or 8
                                Continue For
                            End If
                        End If

                        ' This is the reverse case: count "2" with an empty revenue sets flag 16.
                        ' It is only reached when the count already passed the validity check
                        ' above.
                        If IsDBNull(oRowFichier("Creance_Nb_Enfants_Charge")) = False _
                        AndAlso oRowFichier("Creance_Nb_Enfants_Charge").ToString.Length > 0 Then

                            If IsDBNull(oRowFichier("Creance_Revenu_Fiscal")) _
                            OrElse oRowFichier("Creance_Revenu_Fiscal").ToString.Length = 0 Then

                                Rapport.Add(oRowFichier("Hote_EleNom") & " " & oRowFichier("Hote_ElePre") & " : contient le nombre d'enfants à charge mais pas le revenu fiscal", Color.Red)
                                iErr = iErr Or 16
                                Continue For
                            End If
                        End If
                    End If

                    '----------------------------------------------------------------------------------------------------------------------------------
                    'Vérifie si le ELRETRA existe existe et alimente une variable avec le NBR_ID de la créance à l'année budgétaire actuelle
                    '----------------------------------------------------------------------------------------------------------------------------------
                    oDs = New DataSet
                    ' The query looks up the pupil's claim for the import period and
                    ' establishment, with all three values concatenated into the SQL text.
                    s_Requete = "  SELECT Creance_Id, Niveau_Id "
                    s_Requete &= " FROM ELRETRA_Creance "
                    s_Requete &= " WHERE Hote_Id = " & oRowFichier("Hote_Id")
                    s_Requete &= "   AND Periode_Id = " & oImport.RevenuELRETRAPeriode
                    s_Requete &= "   AND Etab_Id = " & oImport.Etab


                    ' A failed query returns False at once, without the summary message box and
                    ' without the ABANDON line.
                    If BDD.ExecuteSelect(s_Requete, "Creance", oDs, False) = False Then Return False

                    ' -1 means no ELRETRA record exists for this pupil in the import period.
                    Dim iCreanceId As Integer = -1
                    Dim iNiveauId As Integer = -1
                    ' When several claims match, only the first returned row is used.
                    If oDs.Tables!Creance.Rows.Count > 0 Then
                        iCreanceId = oDs.Tables!Creance.Rows(0)("Creance_Id")
                        iNiveauId = oDs.Tables!Creance.Rows(0)("Niveau_Id")
                    End If

                    ' A missing ELRETRA record is an error only when the revenue cell is not DBNull. A
                    ' row without income can go through without the record.
                    If iCreanceId = -1 _
                        AndAlso Not IsDBNull(oRowFichier("Creance_Revenu_Fiscal")) Then

                        Rapport.Add(oRowFichier("Hote_EleNom") & " " & oRowFichier("Hote_ElePre") & " : Fiche Droits Constatés non initialisée", Color.Red)
                        iErr = iErr Or 32
                    End If

                End If
            End If
        Next

        ' Each set flag adds its own line once. For example, iErr = 6 (2 Or 4) lists the
        ' invalid-revenue line and the invalid-children-count line.
        If iErr <> 0 Then
            Dim s_err As String = _
                "Les erreurs listées ci-dessous sont survenues lors de la préparation de l'importation des informations de foyer dans les Droits Constatés :"
            If (iErr And 1) = 1 Then s_err &= vbCrLf & " - La récupération des infos de foyer ne peut que mettre à jour les créances d'élèves existants. Or le fichier contient des nouveaux élèves"
            If (iErr And 2) = 2 Then s_err &= vbCrLf & " - Au moins 1 " & IIf(CBool(ListParametre("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur), "revenu fiscal", "quotient familial") & " contient une valeur non valide"
            If (iErr And 4) = 4 Then s_err &= vbCrLf & " - Au moins 1 nombre d'enfants à charge contient une valeur non valide"
            If (iErr And 8) = 8 Then s_err &= vbCrLf & " - Au moins 1 information de nombre d'enfants à charge est manquante (pour une personne qui dispose de l'information de revenu fiscal)"
            If (iErr And 16) = 16 Then s_err &= vbCrLf & " - Au moins 1 information de revenu fiscal est manquante (pour une personne qui dispose de l'information de nombre d'enfants à charge)"
            If (iErr And 32) = 32 Then s_err &= vbCrLf & " - L'application des infos de foyer ne peut avoir lieu car la fiche Droits Constatés n'existe pas"
            s_err &= vbCrLf & vbCrLf & "Vérifiez votre fichier source ainsi que votre configuration LorbeVo Droits Constatés avant de retenter une importation."

            MessageBox.Show(s_err, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' ABANDON closes the report for this validation, and the caller receives False.
            Rapport.Add("ABANDON", Color.Red)
            Return False
        End If
        Return True

    End Function

    ''' <summary>
    ''' Returns True when the claim has fewer than two attribution numbers above 4 whose amounts for
    ''' this subsidy sum to more than zero. GROUP BY makes each number count once however many rows
    ''' it has. For example, numbers 5 and 6 with positive sums give two rows and False. A query
    ''' failure also returns False, after showing the error.
    ''' </summary>
    Private Function Has0ou1ExemplaireSubventionMontant(ByVal CreanceId As Integer, ByVal SubventionId As Integer) As Boolean

        Dim oDs As New DataSet 'Modif TS 06/09/2012
        Dim s_Requete As String = "  SELECT SubventionAttrib_Num "
        s_Requete &= " FROM ELRETRA_SubventionAttrib "
        s_Requete &= " WHERE Creance_Id = " & (CreanceId)
        s_Requete &= "   AND Subvention_Id = " & (SubventionId)
        s_Requete &= "   AND SubventionAttrib_Num > 4 "
        s_Requete &= " GROUP BY SubventionAttrib_Num "
        s_Requete &= " HAVING (SUM(SubventionAttrib_Mnt) > 0) "

        If BDD.ExecuteSelect(s_Requete, "MultipleExemplaireSubvention", oDs, False) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' One result row, or none, means True.
        Return oDs.Tables(0).Rows.Count < 2

    End Function

#End Region

    ''' <summary>
    ''' Returns True only when the commit and the close both succeed and cptFiche.Erreur is 0. Every
    ''' failure after the transaction opens jumps to ExitTraitement, which rolls back. If BDD.Open
    ''' fails, the function falls through and returns False with nothing written.
    ''' </summary>
    Public Function Import() As Boolean

        Dim _ret As Boolean = False 'Valide l'import si la variable passe à true
        Dim pourcentage As Decimal = 0
        ' True while an uncommitted transaction is open. ExitTraitement rolls back only when it is
        ' set, so it must be cleared after the commit or after an in-loop rollback.
        Dim fOpen As Boolean = False

        Cursor.Current = Curseur(Curseurs.Attente)

        ' RaZ compteur
        cptFiche.Update = 0
        ' These counters are filled during the row loop, and AfficherRapportImport reads them
        ' afterwards, so they are reset before any work starts.
        cptFiche.Insert = 0
        cptFiche.Doublon = 0
        cptFiche.Erreur = 0

        If BDD.Open() = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            ' Début transaction
            If BDD.BeginTransaction(False) = False Then

                ' fOpen is still False at this point, so ExitTraitement attempts no rollback.
                LogErreur("Import (Ouverture transaction) - " & BDD.ErrorMessage, True, False)
                GoTo ExitTraitement
            End If

            fOpen = True

            ' Runs after the transaction is open and before any uniqueness check or row write.
            RazINE2018SiBesoin()

            ' Cards are reset only for record imports run from the command line with RazCartes.
            ' The reset clears both cards for every host of the establishment, before the card
            ' uniqueness checks run.
            If oImport.TypeDonnees = TypeDonnees.Fiche AndAlso oImport.ParLigneDeCommande Then
                If oImport.RazCartes Then
                    If BDD.ExecuteUpdate("UPDATE TSF_Hote SET Hote_Carte = 0, Hote_Carte_Codee = 0, Hote_Carte2 = '' WHERE Etab_Id = " & oImport.Etab, False) = False Then
                        GoTo ExitTraitement
                    End If

                End If
            End If

            ' Each key field the file maps is checked before any row is written and again after
            ' all rows are written, inside the same transaction. Any failure aborts the import and
            ' rolls back.
            If oImport.ListFieldsSelect.Contains("HoteInfos_Elenoet") Then
                'Si Import automatique dans Sconet alors Elenoet sert de clé unique et doit obligatoirement être remplie pour tous
                If Not IsChampUniqueAvantImport("Id. Sconet/Siècle", "HoteInfos_Elenoet", "00000", True) Then
                    LogErreur("Import - Problème de non unicité pour le champ Id. Sconet/Siècle détecté avant importation. Importation annulée", False, True)
                    GoTo ExitTraitement
                End If
            End If
            If oImport.ListFieldsSelect.Contains("HoteInfos_Ine") Then
                'Si Import automatique dans Sconet alors Ine sert de clé unique et doit obligatoirement être remplie pour tous
                If Not IsChampUniqueAvantImport("I.N.E.", "HoteInfos_Ine", "00000000000", True) Then
                    LogErreur("Problème de non unicité pour le champ I.N.E. détecté avant importation. Importation annulée", False, True)
                    GoTo ExitTraitement
                End If
            End If

            If oImport.ListFieldsSelect.Contains("Hote_Carte") Then
                If Not IsChampUniqueAvantImport("Carte", "Hote_Carte", "0", False) Then
                    LogErreur("Problème de non unicité pour le champ Carte détecté avant importation. Importation annulée", False, True)
                    GoTo ExitTraitement
                End If
            End If

            If oImport.ListFieldsSelect.Contains("Hote_Carte2") Then
                ' Carte2Raz clears the second card for the establishment's hosts of the imported
                ' host type, and this happens before the uniqueness check of that field.
                If oImport.Carte2Raz = True Then
                    If BDD.ExecuteUpdate("UPDATE TSF_Hote SET Hote_Carte2 = '' WHERE Etab_Id = " & oImport.Etab & " AND Hote_Elecom = " & oImport.TypeHote, False) = False Then
                        GoTo ExitTraitement
                    End If

                End If
                If Not IsChampUniqueAvantImport("2nde Carte", "Hote_Carte2", "", False) Then
                    LogErreur("Problème de non unicité pour le champ 2nde Carte détecté avant importation. Importation annulée", False, True)
                    GoTo ExitTraitement
                End If
            End If

            If oImport.ListFieldsSelect.Contains("HoteRib_Rib") OrElse oImport.ListFieldsSelect.Contains("HoteRib_Iban") Then
                ' BIC codes are prepared only when a RIB or IBAN column is imported.
                InitialiserCodesBIC(True)
            End If

            If oImport.TypeDonnees = TypeDonnees.Fiche Then
                ' Runs once, before any record row is inserted.
                InsertDivisionSortante() 'si besoin insert division Inconnue
            End If

            ' Built once from the final table and shared by every InsertFiche and UpdateFiche call
            ' in the loop.
            Dim oSelectFieldHoteInfos As New SelectField("TSF_HoteInfos", oImport._dtImportFinal)
            '''''''''''''''''''''''''
            '
            ' Traitement du DataTable
            '
            '''''''''''''''''''''''''
            For Each DtRow As DataRow In oImport._dtImportFinal.Rows

                ' Si 'transaction' fermé, on quitte
                If BDD.IsOpen = False Then
                    ' A connection found closed mid-loop is rolled back and closed here. fOpen is
                    ' cleared so that ExitTraitement does not roll back a second time.
                    If BDD.RollbackTransaction(True) Then

                    Else
                        LogErreur("Annule transaction : " & BDD.ErrorMessage)

                    End If

                    fOpen = False
                    If BDD.Close = False Then
                        LogErreur("Fermeture base : " & BDD.ErrorMessage)

                    End If
                    GoTo ExitTraitement
                End If

                If DtRow.Item("Selection") = True Then

                    ' Selected rows that are neither new nor recognised are not written, but they
                    ' still advance the progress bar.
                    If DtRow.Item("EtatFiche") = StatusFiche.Nouvelle Then
                        ' The return value does not stop the loop, so the remaining rows are still
                        ' processed.
                        If InsertFiche(DtRow, oSelectFieldHoteInfos) = False Then

                        End If

                    ElseIf DtRow.Item("EtatFiche") = StatusFiche.Reconnue Then
                        ' La fiche est reconnue
                        UpdateFiche(DtRow, oSelectFieldHoteInfos)

                    End If

                    ' Each step is 100 divided by all rows, selected or not, but only selected
                    ' rows add a step. For example, 50 selected rows out of 200 leave the bar at
                    ' 25.
                    pourcentage += 100 / (oImport._dtImportFinal.Rows.Count)
                    If Not fMain Is Nothing AndAlso Not fMain.ProgressBar Is Nothing Then fMain.ProgressBar.Position = pourcentage
                    ' Lets the form process pending input so that the EscapeDown check below can
                    ' see a key press.
                    Application.DoEvents()
                    If EscapeDown Then
                        EscapeDown = False
                        If MessageBox.Show("Arrêter le traitement en cours ?", Application.ProductName, _
                            MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                            Trace.AddToLogFile("Arrêt du traitement par l'opérateur")
                            ' Leaving the loop does not abandon the import: the post-import checks
                            ' and the commit still run, so rows already written are kept.
                            Exit For
                        End If
                    End If
                End If

            Next

            ' The same key fields are checked again, now that the inserts and updates are visible
            ' within the transaction.
            If fMain IsNot Nothing Then fMain.StatusBarTexte = "Vérification des données"
            If oImport.ListFieldsSelect.Contains("HoteInfos_Elenoet") Then
                'Si Import automatique dans Sconet alors Elenoet sert de clé unique et doit obligatoirement être remplie pour tous
                If Not IsChampUniqueApresImport("Id. Sconet/Siècle", "HoteInfos_Elenoet", "00000", True) Then
                    Trace.AddToLogFile("Problème de non unicité pour le champ Id. Sconet/Siècle détecté après importation. Importation annulée.")
                    Rapport.Add("Problème de non unicité pour le champ Id. Sconet/Siècle détecté après importation. Importation annulée", Color.Red)
                    GoTo ExitTraitement
                End If
            End If
            If oImport.ListFieldsSelect.Contains("HoteInfos_Ine") Then
                'Si Import automatique dans Sconet alors Ine sert de clé unique et doit obligatoirement être remplie pour tous
                If Not IsChampUniqueApresImport("I.N.E.", "HoteInfos_Ine", "00000000000", True) Then
                    Trace.AddToLogFile("Problème de non unicité pour le champ I.N.E. détecté après importation. Importation annulée.")
                    Rapport.Add("Problème de non unicité pour le champ I.N.E. détecté après importation. Importation annulée", Color.Red)
                    GoTo ExitTraitement
                End If
            End If

            If oImport.ListFieldsSelect.Contains("Hote_Carte") Then
                If Not IsChampUniqueApresImport("Carte", "Hote_Carte", "0", False) Then
                    Trace.AddToLogFile("Problème de non unicité pour le champ Carte détecté après importation. Importation annulée.")
                    Rapport.Add("Problème de non unicité pour le champ Carte détecté après importation. Importation annulée", Color.Red)
                    GoTo ExitTraitement
                End If
            End If

            If oImport.ListFieldsSelect.Contains("Hote_Carte2") Then
                If Not IsChampUniqueApresImport("2nde Carte", "Hote_Carte2", "", False) Then
                    Trace.AddToLogFile("Problème de non unicité pour le champ 2nde Carte détecté après importation. Importation annulée.")
                    Rapport.Add("Problème de non unicité pour le champ 2nde Carte détecté après importation. Importation annulée", Color.Red)
                    GoTo ExitTraitement
                End If
            End If

            ' Commit de toutes les transactions
            If BDD.ExecuteCommand("COMMIT", False) = False Then
                ' fOpen is still True after a failed commit, so ExitTraitement rolls back.
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Trace.AddToLogFile("Fermeture transaction : " & BDD.ErrorMessage)
                GoTo ExitTraitement
            End If

            ' The transaction is committed, so the exit block must not roll it back.
            fOpen = False
            If BDD.Close = False Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                GoTo ExitTraitement
            Else
                If Not fMain Is Nothing Then fMain.StatusBarTexte = "Importation terminée"
                ' The data stays committed even when some rows failed, but any counted error makes
                ' the result False.
                If cptFiche.Erreur = 0 Then
                    _ret = True
                End If
            End If

        End If
ExitTraitement:
        ' Reached after success as well. fOpen is True only when no commit or in-loop rollback
        ' happened.
        If fOpen Then

            ' Si une erreur s'est produite lors du ré-insert
            If BDD.RollbackTransaction(False) = False Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Trace.AddToLogFile("Annule transaction : " & BDD.ErrorMessage)
                ' Exit Function returns the function's default value, False, and skips the cursor
                ' reset below.
                Exit Function
            End If

            If BDD.Close = False Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Trace.AddToLogFile("Fermeture base : " & BDD.ErrorMessage)
                Exit Function
            End If
        End If

        Cursor.Current = Curseur(Curseurs.Defaut)
        Return _ret

    End Function

    ''' <summary>
    ''' Builds a summary line for each non-zero counter, adds it to Rapport and to the trace file,
    ''' and shows the report window when needed. It then records an import event. It relies on the
    ''' counters left by Import.
    ''' </summary>
    Public Sub AfficherRapportImport(ByVal bSucces As Boolean)

        '----->
        ' Fenetre rapport automatique des erreurs
        '----->
        Dim s_msgrapport As String

        Dim message = rmMessage.GetString("frmMain.MsgBoxTermine") & vbNewLine
        ' One inserted row uses the singular resource key and several use the plural one. Zero
        ' adds no line.
        If cptFiche.Insert = 1 Then
            message &= Space(5) & cptFiche.Insert & " " & rmMessage.GetString("frmMain.MsgBoxInsertFiche") & vbNewLine
        ElseIf cptFiche.Insert > 1 Then
            message &= Space(5) & cptFiche.Insert & " " & rmMessage.GetString("frmMain.MsgBoxInsertFiches") & vbNewLine
        End If

        If cptFiche.Update > 0 Then
            s_msgrapport = "frmMain.MsgBoxUpdateFiche"
            ' Chooses the update label by import data type. A type not listed keeps the record
            ' label set just above.
            Select Case oImport.TypeDonnees
                Case TypeDonnees.Fiche
                    s_msgrapport = "frmMain.MsgBoxUpdateFiche"
                Case TypeDonnees.Bourse
                    s_msgrapport = "frmMain.MsgBoxUpdateBourse"
                Case TypeDonnees.Opposition
                    s_msgrapport = "frmMain.MsgBoxUpdateOpposition"
                Case TypeDonnees.Encaiss
                    s_msgrapport = "frmMain.MsgBoxUpdateEncaiss"
                Case TypeDonnees.AideELRETRA
                    s_msgrapport = "frmMain.MsgBoxUpdateAideELRETRA"
                Case TypeDonnees.Revenu
                    s_msgrapport = "frmMain.MsgBoxUpdateRevenu"
                Case TypeDonnees.RevenuELRETRA
                    s_msgrapport = "frmMain.MsgBoxUpdateRevenuELRETRA"
            End Select

            ' The plural is formed by appending "s" to the key. For example, 3 updates of type
            ' Bourse read "frmMain.MsgBoxUpdateBourses", so both keys must exist in the resources.
            If cptFiche.Update > 1 Then s_msgrapport = s_msgrapport & "s"

            message &= Space(5) & cptFiche.Update & " " & rmMessage.GetString(s_msgrapport) & vbNewLine
        End If

        ''ts 68 26/07/2011 - mantis 1391
        If cptFiche.Erreur >= 1 Then
            ' Row errors are reported only as a count, and the reader is pointed to the trace file
            ' for details.
            message = message & (Space(5) & cptFiche.Erreur & " fiche" & IIf(cptFiche.Erreur = 1, "", "s") & " en erreur - Veuillez consulter le fichier '" & Trace.FileName & "' pour plus de renseignements." & vbNewLine)
            '_FIN ts------
        End If

        Dim [oF] As New frmRapport
        ' Evaluated before the summary is added to Rapport. Rapport.Count = 0 therefore means that
        ' no error or validation line was reported.
        [oF].Succes = (bSucces AndAlso Rapport.Count = 0)

        '------
        ' Affichage du rapport au niveau console
        '------
        If bSucces Then
            ' The colour tells success from failure in the report, whose lines carry colours.
            Rapport.Add(message, Color.Black)
        Else
            Rapport.Add(message, Color.BlueViolet)
        End If

        Trace.AddToLogFile(message)

        ' Interactive runs always show the report. Command-line runs show it only when the import
        ' did not fully succeed.
        If Not CBool(oImport.ParLigneDeCommande) OrElse [oF].Succes = False Then
            'affiche le rapport d'erreur
            [oF].AfficheRapport(Rapport.Rtf)
        End If

        ' The event text is built with User_Nom before the next line replaces it with the machine
        ' name. The event therefore carries the previous value, and later users of User_Nom see
        ' the machine name.
        Dim infos As String = _
        String.Format("{0}{1} {2} (par '{3}')", IIf(bSucces, "", "Echec - "), rmMessage.GetString("frmMain.import"), oImport.FileName, User_Nom)
        User_Nom = My.Computer.Name
        ' Remove(97) keeps 97 characters and "..." adds 3, giving exactly 100. For example, a
        ' 130-character text becomes 97 characters plus the ellipsis.
        If infos.Length > 100 Then
            'Pour l'instant on limite à 100 car car à 150 cela fait planter le SP_Tsf_EvenementIns
            infos = infos.Remove(97)
            infos &= "..."
        End If
        ' Any exception while recording the event is caught and ignored, so the report already
        ' shown and logged stays unaffected.
        Try
            SetEvenSoft(Acte.Import, infos)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Always writes to the trace file. It optionally shows a message box and adds a red report
    ''' line, for example message box only for a failed transaction start, and report line only for
    ''' a uniqueness failure.
    ''' </summary>
    Public Sub LogErreur(ByVal Erreur As String, Optional ByVal AfficheMessage As Boolean = False, Optional ByVal AddRapport As Boolean = False)
        Trace.AddToLogFile(Erreur)
        If AfficheMessage Then
            MessageBox.Show(Erreur, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
        If AddRapport Then Rapport.Add(Erreur, Color.Red)
    End Sub


End Module
