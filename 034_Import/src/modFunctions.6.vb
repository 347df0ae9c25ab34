Imports System.IO
Imports Import.modMain
Imports VELRELIA.Global

Partial Module modFunctions
    ''' <summary>
    ''' Returns True when there is nothing to check, when every selected row has a receivable, or
    ''' when the user agrees to uncheck the others and the desktop file is written. Returns False on
    ''' a query error, on No, or if the file cannot be written.
    ''' </summary>
    Public Function IsCreancesExistantes() As Boolean
        Dim bIsCreancesExistantes As Boolean
        Dim sSQL As String = ""
        Dim drNew As DataRow
        Dim dsCreance As DataSet
        Dim PeriodeId As Integer = 0
        Dim nbMax As Integer = 20
        Dim ligne As DataRow
        Dim dsRow, rowC As DataRow
        Dim bIsFound As Boolean
        Dim nbCreance As Integer
        Dim liste As String = ""
        Dim period As String
        Dim msg As String
        Dim fileName As String
        Dim sw As StreamWriter
        Dim result As Boolean

        ' On recupere la periode sélectionnée par l'utilisateur
        PeriodeId = 0
        Select Case modMain.oImport.TypeDonnees
            Case Global.Import.TypeDonnees.AideELRETRA
                PeriodeId = modMain.oImport.AideELRETRAPeriode
            Case Global.Import.TypeDonnees.Bourse
                PeriodeId = modMain.oImport.BoursePeriode
            Case Global.Import.TypeDonnees.RevenuELRETRA
                PeriodeId = modMain.oImport.RevenuELRETRAPeriode
        End Select
        ' With no period chosen, or a data type not listed above, there is nothing to check and
        ' the import goes on.
        If PeriodeId <= 0 Then Return True

        dsCreance = New DataSet

        ' Pour toutes les familles contenues dans le fichier d'import, en cours de mise à jour du compte de cantine
        ' On verifie qu'il existe une creance d'initialisée sur la période choisie par l'utilisateur.
        sSQL = "  SELECT TSF_Hote.Hote_Id "
        sSQL = sSQL & " FROM TSF_Hote"
        ' Only the period is filtered here, not the establishment, so a receivable for the same
        ' host in any establishment counts as existing.
        sSQL = sSQL & "   INNER JOIN ELRETRA_Creance ON ELRETRA_Creance.Hote_Id = TSF_Hote.Hote_Id "
        sSQL = sSQL & " WHERE Periode_Id = " & PeriodeId
        If Not Variables.BDD.ExecuteSelect(sSQL, "CreancesExistantes", dsCreance) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        ' On prépare la table (vide) des familles qui n'ont pas de créance
        sSQL = "  SELECT Hote_Id, ''::text AS Nom "
        sSQL = sSQL & " FROM TSF_Hote "
        ' No host has Id -1, so the query returns no rows. It only creates the empty
        ' CreancesManquantes table with the columns Hote_Id and Nom (a text column, via the
        ' PostgreSQL cast) that the loop below fills.
        sSQL = sSQL & " WHERE Hote_Id = -1 "
        If Not Variables.BDD.ExecuteSelect(sSQL, "CreancesManquantes", dsCreance) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        bIsCreancesExistantes = False

        ' Pour toutes les hotes contenues dans le fichier d'import, en cours de mise à jour de nouvelles créances, on regarde si les créances ont été créé, dans ce cas on saute à l'enregistrement suivant
        For Each ligne In oImport._dtImportFinal.Rows

            ' The flag is reset for every row, so one row's result never carries over to the next.
            bIsCreancesExistantes = False
            If ligne("Selection") = True Then

                ' Est-ce qu'il y a des informations à mettre à jour dans le fichier d'import ?
                ' S'il y a rien à mettre à jour, la créance ne pourra être créée sur cette période en manquedonnees et donc on crée pas d'hote
                bIsCreancesExistantes = False

                ' A row needs a receivable only if it carries a value for the chosen data type.
                ' For grants, either Bourse_Taux or Bourse_Part is enough.
                Select Case modMain.oImport.TypeDonnees
                    Case Global.Import.TypeDonnees.AideELRETRA
                        If oImport._dtImportFinal.Columns.Contains("AideELRETRA_Montant") Then
                            If Not IsDBNull(ligne("AideELRETRA_Montant")) AndAlso ligne("AideELRETRA_Montant").ToString().Trim().Length > 0 Then
                                bIsCreancesExistantes = True ' Il y a des informations à créer
                            End If
                        End If
                    Case Global.Import.TypeDonnees.Bourse
                        If oImport._dtImportFinal.Columns.Contains("Bourse_Taux") Then
                            If Not IsDBNull(ligne("Bourse_Taux")) AndAlso ligne("Bourse_Taux").ToString().Trim().Length > 0 Then
                                bIsCreancesExistantes = True ' Il y a des informations à créer
                            End If
                        End If
                        If oImport._dtImportFinal.Columns.Contains("Bourse_Part") Then
                            If Not IsDBNull(ligne("Bourse_Part")) AndAlso ligne("Bourse_Part").ToString().Trim().Length > 0 Then
                                bIsCreancesExistantes = True ' Il y a des informations à créer
                            End If
                        End If
                    Case Global.Import.TypeDonnees.RevenuELRETRA
                        If oImport._dtImportFinal.Columns.Contains("Creance_Revenu_Fiscal") Then
                            If Not IsDBNull(ligne("Creance_Revenu_Fiscal")) AndAlso ligne("Creance_Revenu_Fiscal").ToString().Trim().Length > 0 Then
                                bIsCreancesExistantes = True ' Il y a des informations à créer
                            End If
                        End If
                End Select

                If bIsCreancesExistantes Then

                    ' Only Reconnue rows are looked up. New rows and any other status are never
                    ' listed as missing.
                    Select Case ligne("EtatFiche")

                        Case Global.Import.StatusFiche.Nouvelle
                            ' Nouvelle fiche, on discard ces elements pour l'instant

                        Case Global.Import.StatusFiche.Reconnue
                            bIsCreancesExistantes = False
                            ' This scans every existing receivable for each imported row, so the
                            ' cost grows with rows times receivables.
                            For Each rowC In dsCreance.Tables("CreancesExistantes").Rows
                                If rowC("Hote_Id") = ligne("Hote_Id") Then
                                    bIsCreancesExistantes = True ' Creance existantes
                                    Exit For
                                End If
                            Next
                            If Not bIsCreancesExistantes Then
                                ' Creances inexistantes, on ajoute la fiche à la liste des créances manquantes à la mise à jour du compte de cantine
                                drNew = dsCreance.Tables("CreancesManquantes").NewRow
                                drNew("Hote_Id") = ligne("Hote_Id")
                                drNew("Nom") = ligne("Hote_Elenom") & " " & ligne("Hote_Elepre")
                                dsCreance.Tables("CreancesManquantes").Rows.Add(drNew)
                            End If

                    End Select

                End If
            End If
        Next

        nbCreance = 0
        liste = ""
        For Each dsRow In dsCreance.Tables("CreancesManquantes").Rows
            ' On traite pas plus de X fiches (X = nbMax)
            If nbCreance < nbMax Then
                ' Concatenation des X premieres fiches
                liste &= vbCrLf & " - " & dsRow("Nom")
            End If
            ' The "..." line is added once, when the 21st name is reached. With 25 missing hosts
            ' the message shows 20 names plus "..."; with exactly 20 it shows no "...".
            If nbCreance = nbMax Then
                ' Apres X fiches, on ajoute un message indiquant qu'il y a plus de X fiches qui pose problème
                liste &= vbCrLf & "..."
            End If
            nbCreance += 1
        Next
        ' Si on a rencontré des fiches probleme, cad fiches dont le compte de cantine ne peut etre mis à jour car elles n'ont pas de creance associe
        If nbCreance > 0 Then
            fileName = "CreancesManquantesImport_" & oImport.EtabNom & ".txt"
            period = VELRELIA.Global.Liste.ListePeriode().FindByDataValue(PeriodeId).DisplayText
            msg = "Pour les données à importer sur la période '" & period & "'," & vbCrLf
            msg &= "tous les élèves concernés doivent avoir une créance d'initialisée." & vbCrLf & vbCrLf
            msg &= "Or les élèves suivants n'ont pas de créance :" + liste & vbCrLf & vbCrLf
            msg &= "Voulez-vous décocher et NE PAS TRAITER les personnes qui posent problème pour continuer l'import pour les autres ?" & vbCrLf
            msg &= "Dans ce cas, un fichier des créances manquantes (" & fileName & ") sera créé sur le bureau."
            ' Button2 (No) is the default, so pressing Enter cancels the import instead of
            ' unchecking rows.
            If MessageBox.Show(msg, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                Try
                    ' On cree un fichier CreancesManquantesImport_{nomEtablissement} sur le bureau
                    sw = New StreamWriter(Environment.GetFolderPath(Environment.SpecialFolder.Desktop) + "\" + fileName)
                    sw.WriteLine("Liste des élèves de l'établissement '" & oImport.EtabNom & "' dont la créance est manquante pour la période scolaire '" & period & "'")
                    ' Pour toutes les fiches dont le compte de cantine ne peut etre mis à jour car elles n'ont pas de creance associe
                    For Each dsRow In dsCreance.Tables("CreancesManquantes").Rows
                        ' On retrouve la famille dans le dataTable d'import dans la grille
                        Dim lignes As DataRow() = oImport._dtImportFinal.Select("Hote_Id = " & dsRow("Hote_Id"))
                        If lignes.Length > 0 Then

                            ' on la décoche (on ne veut plus l'importer)
                            lignes(0)("Selection") = False

                            ' On notifie cette famille dans le fichier CreancesManquantesImport_{nomEtablissement}
                            ' L'utilisateur sera ici invité à initialiser la créance de ces personnes via l'écran de mise à jour du compte de cantine.
                            sw.WriteLine(dsRow("Nom"))

                        End If
                    Next
                    sw.Close()
                    result = True
                Catch ex As Exception
                    ' If writing fails, the rows already unchecked stay unchecked and the function
                    ' still returns False.
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End Try
            Else
                Return False    ' Les familles à importer sont à retirer du dataTable d'import et on arrete tout (=NON)
            End If
        Else

            Return True     ' Il n'y a aucun probleme dans le fichier d'import
        End If

        ' Only the Yes branch reaches this line, with result set to True.
        Return result       ' On supprimé toutes les personnes qui posaient problème

    End Function

#Region "Validation des données"

    ''' <summary>
    ''' Checks the card number of every selected row. Any invalid card adds "ABANDON" to the report
    ''' and returns False.
    ''' </summary>
    Public Function IsSaisieFicheValide() As Boolean

        Dim bIsValide As Boolean = True
        Dim sSQL As String = ""
        Dim dsCheck As DataSet
        Dim drNew As DataRow

        Dim iErreur As Integer

        Dim msg As String

        sSQL = ""
        dsCheck = New DataSet

        ' ---------------------------------------------------------------------------------------------------------
        ' Verification des valeurs présentes dans le tableau d'import via le tableau de validation

        ' Verification prélaminaire :
        ' Verification des valeurs contenues dans le tableau d'import avec le tableau de validation importdtvalidation
        iErreur = 0
        For Each drNew In oImport._dtImportFinal.Rows
            If drNew("Selection") = True Then
                ' Verification de la valeur du numéro de carte d'hôte, si le numéro de carte n'est pas vide
                ' Si la cellule du numéro de carte est vide, alors elle sera ignorée
                If Not oImport._dtImportFinal.Columns.Contains("Hote_Carte") Then
                ElseIf IsDBNull(drNew("Hote_Carte")) OrElse drNew("Hote_Carte").ToString().Length = 0 Then
                Else
                    ' On teste si le numéro de carte n'est pas une chaine de caractère
                    If Long.TryParse(CStr(drNew("Hote_Carte")), 0) Then
                        ' Le numéro de carte n'est pas une chaine de caractère
                        If drNew("Hote_Carte") < 0 Then
                            ' Si l'on rencontre un numéro de carte infrérieur à 0, alors on lève l'erreur
                        ElseIf drNew("Hote_Carte") >= 65525 Then
                            ' Si l'on rencontre un numéro de carte supérieur ou égale à 65525, alors on lève l'erreur
                        Else
                            ' Dans le cas contraire on arrete là la verification
                            Continue For
                        End If
                    End If
                    ' Le numéro de carte est probleme
                    Variables.Rapport.Add(drNew("Hote_EleNom") & " " & drNew("Hote_ElePre") & " : '" & drNew("Hote_Carte") & "' n'est pas un numéro de carte valide", System.Drawing.Color.Red)
                    ' iErreur is a bit mask. Bit 1 is the only flag this function sets.
                    iErreur = iErreur Or 1
                End If
            End If
        Next

        If iErreur <> 0 Then
            ' On lève les erreurs dans le rapport
            msg = "Les erreurs listées ci-dessous sont survenues lors de la préparation de l'importation des fiches :"
            If (iErreur And 1) = 1 Then
                msg = msg & Chr(13) & Chr(10) & " - Au moins 1 numéro de carte contient une valeur non valide"
            End If
            msg = msg & Chr(13) & Chr(10) & Chr(13) & Chr(10) & "Vérifiez votre fichier source ainsi que votre configuration LorbeVo avant de retenter une importation."
            MessageBox.Show(msg, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            ' "ABANDON" closes the report so the cancellation shows after the per-row errors.
            Variables.Rapport.Add("ABANDON", System.Drawing.Color.Red)

            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Checks the grant columns of every selected row and reports each problem. Any error ends with
    ''' "ABANDON" and False, and the whole import is refused.
    ''' </summary>
    Public Function IsSaisieBourseValide() As Boolean

        Dim sSQL As String = ""
        Dim dsCheck As DataSet
        Dim drNew As DataRow

        Dim iErreur As Integer
        Dim iPart As Integer
        Dim iTaux As Integer
        Dim bIsTauxValide As Boolean
        Dim iNumeroFiche As Integer
        Dim iNiveauId As Integer

        Dim msg As String
        Dim iCreanceId As Integer

        sSQL = ""
        dsCheck = New DataSet

        ' ---------------------------------------------------------------------------------------------------------
        ' Verification des valeurs présentes dans le tableau d'import

        ' Verification des valeurs contenues dans le tableau d'import
        iErreur = 0
        For Each drNew In oImport._dtImportFinal.Rows
            If drNew("Selection") = True Then

                ' Si c'est une nouvelle fiche, alors la bourse est invalide
                If drNew("EtatFiche") = StatusFiche.Nouvelle Then
                    Variables.Rapport.Add(drNew("Hote_EleNom") & " " & drNew("Hote_ElePre") & " : Nouvel élève", System.Drawing.Color.Red)
                    iErreur = iErreur Or 1
                    Continue For
                End If

                ' Si le fichier contient que le nom de la bourse ou le taux, alors il est non conforme
                If oImport._dtImportFinal.Columns.Contains("Bourse_Taux") Then
                    ' Bourse_Taux and Bourse_NbTaux must both be present as columns, or both
                    ' absent. Otherwise every selected row reports bit 4.
                    If Not oImport._dtImportFinal.Columns.Contains("Bourse_NbTaux") Then
                        Variables.Rapport.Add(drNew("Hote_EleNom") & " " & drNew("Hote_ElePre") & " : Nom de la bourse ou valeur du taux non renseigné", System.Drawing.Color.Red)
                        iErreur = iErreur Or 4
                        Continue For
                    End If

                Else
                    ' Si le fichier ne contient que la valeur du taux (sans le nom de la bourse), alors on le signale
                    If oImport._dtImportFinal.Columns.Contains("Bourse_NbTaux") Then
                        Variables.Rapport.Add(drNew("Hote_EleNom") & " " & drNew("Hote_ElePre") & " : Nom de la bourse ou valeur du taux non renseigné", System.Drawing.Color.Red)
                        iErreur = iErreur Or 4
                        Continue For
                    End If
                End If


                ' Si une des deux valeurs n'est pas vide alors l'erreur doit être leve
                If oImport._dtImportFinal.Columns.Contains("Bourse_Taux") AndAlso oImport._dtImportFinal.Columns.Contains("Bourse_NbTaux") Then

                    ' The two cells must be both empty or both filled. DBNull.ToString gives an
                    ' empty string, so a null cell counts as empty.
                    If (drNew("Bourse_Taux").ToString().Trim().Length = 0 AndAlso _
                        drNew("Bourse_NbTaux").ToString().Trim().Length <> 0) OrElse _
                   (drNew("Bourse_Taux").ToString().Trim().Length <> 0 AndAlso _
                        drNew("Bourse_NbTaux").ToString().Trim().Length = 0) Then

                        Variables.Rapport.Add(drNew("Hote_EleNom") & " " & drNew("Hote_ElePre") & " : Nom de la bourse ou valeur du taux non renseigné", System.Drawing.Color.Red)
                        iErreur = iErreur Or 4
                        Continue For
                    End If

                End If

                ' A row cannot carry both a part grant and a rate grant. Because of this check,
                ' only one of the level branches below can apply.
                If oImport._dtImportFinal.Columns.Contains("Bourse_Part") _
                AndAlso oImport._dtImportFinal.Columns.Contains("Bourse_Taux") AndAlso _
                drNew("Bourse_Part").ToString().Trim().Length > 0 AndAlso _
                drNew("Bourse_Taux").ToString().Trim().Length > 0 Then
                    Variables.Rapport.Add(drNew("Hote_EleNom") & " " & drNew("Hote_ElePre") & " : Bourse de Lycée + Bourse de Collège non compatibles", System.Drawing.Color.Red)
                    iErreur = iErreur Or 8
                    Continue For
                End If

                dsCheck = New DataSet

                ' Verification de la présence de la créance
                sSQL = "  SELECT Creance_Id, Niveau_Id "
                sSQL &= " FROM ELRETRA_Creance "
                sSQL &= " WHERE Hote_Id = " & drNew("Hote_Id")
                sSQL &= "   AND Periode_Id = " & oImport.BoursePeriode
                sSQL &= "   AND Etab_Id = " & oImport.Etab
                ' A failed query ends validation at once with False, before any summary message is
                ' built.
                If Not Variables.BDD.ExecuteSelect(sSQL, "Creance", dsCheck, False) Then
                    Return False
                End If

                iCreanceId = -1
                iNiveauId = -1
                ' If several receivables match, only the first row's Creance_Id and Niveau_Id are
                ' used. -1 in either means none was found.
                If dsCheck.Tables("Creance").Rows.Count > 0 Then
                    iCreanceId = dsCheck.Tables("Creance").Rows(0)("Creance_Id")
                    iNiveauId = dsCheck.Tables("Creance").Rows(0)("Niveau_Id")
                End If

                ' Initialisation des valeurs de la bourse à 0
                iPart = -1
                iTaux = 0
                bIsTauxValide = True

                ' Verification de la valeur du nombre de parts bourses de lycée
                ' Dans le tableau d'import, le nombre de parts bourse peut avoir 3 etats: Vide, Entier, Valeur non entiere
                If oImport._dtImportFinal.Columns.Contains("Bourse_Part") _
                    AndAlso drNew("Bourse_Part").ToString().Trim().Length > 0 Then

                    ' Le tableau d'import contient la valeur du nombre de part de bourse

                    bIsTauxValide = True
                    iPart = drNew("Bourse_Part")
                    iTaux = 1

                End If


                ' Verification de la valeur du pourcentage de la bourse de collège
                ' Dans le tableau d'import, le pourcentage de bourse peut avoir 3 etats: Vide, Entier, Valeur non entiere
                If oImport._dtImportFinal.Columns.Contains("Bourse_Taux") _
                    AndAlso drNew("Bourse_Taux").ToString().Trim.Length > 0 Then

                    ' Le tableau d'import contient la valeur du pourcentage de bourse

                    If Not IsNumeric(drNew("Bourse_NbTaux")) Then

                        ' On sauvegarde le message d'erreur
                        Variables.Rapport.Add(drNew("Hote_EleNom") & " " & drNew("Hote_ElePre") & " : '" & drNew("Bourse_NbTaux") & "' n'est pas un taux de bourse valide", System.Drawing.Color.Red)
                        iErreur = iErreur Or 32

                        ' On ignore la suite du traitement du taux
                        Continue For

                    ElseIf drNew("Bourse_NbTaux") <= 0 Then

                        ' On sauvegarde le message d'erreur
                        Variables.Rapport.Add(drNew("Hote_EleNom") & " " & drNew("Hote_ElePre") & " : Le taux doit être supérieur à 0 (" & drNew("Bourse_NbTaux") & " non autorisé)", System.Drawing.Color.Red)
                        iErreur = iErreur Or 1024

                        ' On ignore la suite du traitement du taux
                        Continue For
                    Else

                        ' On sauvegarde le pourcentage de bourse
                        bIsTauxValide = False
                        iPart = drNew("Bourse_Taux")
                        iTaux = drNew("Bourse_NbTaux")

                    End If
                End If

                ' Verification 1
                ' On regarde si la créance a été créé ou non, auquel cas la bourse ne pourra etre appliquee
                If iCreanceId = -1 AndAlso iPart <> -1 Then

                    ' On sauvegarde le message d'erreur
                    Variables.Rapport.Add(drNew("Hote_EleNom") & " " & drNew("Hote_ElePre") & " : Fiche Droits Constatés non initialisée", System.Drawing.Color.Red)
                    iErreur = iErreur Or 64

                ElseIf iCreanceId <> -1 AndAlso iPart <> -1 Then

                    ' Verification 2
                    ' La bourse doit correspondre au niveau de l'élève

                    If bIsTauxValide Then
                        ' Part grants require Niveau_Id 5 to 9 and rate grants 1 to 4. For
                        ' example, a level 4 host with a Bourse_Part value sets bit 128.
                        If iNiveauId < 5 OrElse iNiveauId > 9 Then
                            ' On sauvegarde le message d'erreur
                            Variables.Rapport.Add(drNew("Hote_EleNom") & " " & drNew("Hote_ElePre") & " : Impossible d'appliquer une bourse de lycée pour un hôte qui n'est pas dans une classe de lycée", System.Drawing.Color.Red)
                            iErreur = iErreur Or 128
                        End If

                    Else

                        If iNiveauId < 1 OrElse iNiveauId > 4 Then
                            ' On sauvegarde le message d'erreur
                            Variables.Rapport.Add(drNew("Hote_EleNom") & " " & drNew("Hote_ElePre") & " : Impossible d'appliquer une bourse de collège pour un hôte qui n'est pas dans une classe de collège", System.Drawing.Color.Red)
                            iErreur = iErreur Or 256
                        End If

                    End If

                End If

            End If
        Next

        ' Each set bit adds one line to the summary, so errors from different rows combine:
        ' iErreur = 1 Or 64 = 65 shows both the new-student line and the missing-receivable line.
        If iErreur <> 0 Then
            ' On lève les erreurs dans le rapport
            msg = "Les erreurs listées ci-dessous sont survenues lors de la préparation de l'importation :"
            If (iErreur And 1) = 1 Then
                msg = msg & Chr(13) & Chr(10) & " - La récupération des bourses ne peut que mettre à jour les bourses d'élèves existants. Or le fichier contient des nouveaux élèves"
            End If
            If (iErreur And 2) = 2 Then
                msg = msg & Chr(13) & Chr(10) & " - Les colonnes de Bourse de Lycée doivent avoir le nom ET le nombre de parts de remplis"
            End If
            If (iErreur And 4) = 4 Then
                msg = msg & Chr(13) & Chr(10) & " - Les colonnes de Bourse de Collège doivent avoir le nom ET le taux de remplis"
            End If
            If (iErreur And 8) = 8 Then
                msg = msg & Chr(13) & Chr(10) & " - La bourse ne peut être de Collège ET de Lycée. Une seule bourse est autorisée à la fois"
            End If
            If (iErreur And 16) = 16 Then
                msg = msg & Chr(13) & Chr(10) & " - La colonne du nombre de parts de bourse ne contient pas un entier"
            End If
            If (iErreur And 32) = 32 Then
                msg = msg & Chr(13) & Chr(10) & " - La colonne du taux de bourse ne contient pas un entier"
            End If
            If (iErreur And 64) = 64 Then
                msg = msg & Chr(13) & Chr(10) & " - L'application de la bourse ne peut avoir lieu car la fiche Droits Constatés n'existe pas"
            End If
            If (iErreur And 128) = 128 Then
                msg = msg & Chr(13) & Chr(10) & " - Une bourse de type Part ne peut être attribuée à un hôte qui n'est pas dans une classe de lycée"
            End If
            If (iErreur And 256) = 256 Then
                msg = msg & Chr(13) & Chr(10) & " - Une bourse de type Taux ne peut être attribuée à un hôte qui n'est pas dans une classe de collège"
            End If
            If (iErreur And 512) = 512 Then
                msg = msg & Chr(13) & Chr(10) & " - Le nombre de parts doit être supérieur à 0"
            End If
            If (iErreur And 1024) = 1024 Then
                msg = msg & Chr(13) & Chr(10) & " - Le taux doit être supérieur à 0"
            End If
            msg = msg & Chr(13) & Chr(10) & Chr(13) & Chr(10) & "Vérifiez votre fichier source ainsi que votre configuration LorbeVo Droits Constatés avant de retenter une importation."
            MessageBox.Show(msg, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Variables.Rapport.Add("ABANDON", System.Drawing.Color.Red)

            Return False
        End If

        Return True

    End Function

#End Region

End Module
