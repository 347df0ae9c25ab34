' Imports school-record exports into the database and builds restaurant access grids.
' AttribuerCheminEtLocaliserFichiers runs first: it finds the newest student, IBAN and passage-day
' archives, unzips them into the application's Temp folder, and fills the path fields and
' _RNESansLettre that later steps read. ImporterEleves then walks the prepared "Eleves" table
' inside one transaction, updating, inserting or rejecting each row according to Hote_Id, and
' rolls everything back on any exception or on cancellation. The restaurant helpers turn a day and
' meal choice into a shared grid record, creating it and its weekly rows only when the in-memory
' table lacks that label. Rejected hosts and their duplicates are collected in two in-memory
' tables linked by a line number.
Imports System.IO
Imports System.Drawing.Color
Imports VELRELIA.Conversion
Imports VELRELIA.Affichage
Imports VELRELIA.Global
Imports VELRELIA.Config
Imports VELRELIA.IO

Partial Public Class ImportDataSiecle


#Region "Variables privées"

    'Chemins

    'Données

    'Variables de fichiers fichier 

    'Divers

    'Hotes Non traites

    'Table Droit Resto


#End Region


#Region "Importation élèves"

    ''' <summary>
    ''' Importe les élèves depuis le fichier INE
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ImporterEleves() As Boolean
        ' Declared outside the loop so the Catch can name the row being processed when the failure
        ' happened; an error raised before the loop, or after it is cleared, is logged without a
        ' name.
        Dim drHote As DataRow = Nothing
        Dim iNbMaj As Integer
        Dim iNbAdd As Integer
        Dim iNbNonTraites As Integer

        'Curseur
        Cursor.Current = Curseur(Curseurs.csSablierSimple)

        ' Running progress percentage. Each row adds 100 divided by the row count, so with 400
        ' rows it grows by 0.25 per row and reaches 100 on the last.
        Dim bNonValide As Decimal = 0
        ' Tells the Catch whether a rollback is needed. It becomes True only once BeginTransaction
        ' has succeeded and False right after the commit.
        Dim bTransactionOpened As Boolean = False
        Try
            'Ouverture de la connexion et début transaction
            If Not BDD.Open() Then Throw New Exception(BDD.ErrorMessage)
            If Not BDD.BeginTransaction(False) Then Throw New Exception(BDD.ErrorMessage)
            bTransactionOpened = True

            'Message
            Variables.fMain.SetStatusMessage("Préparation des données")

            'RAZ des flags de traitement dans la BDD
            RazINE2018SiBesoin()

            'Vérification des unicités avant import
            VerifierUnicitesAvantImport()

            ' SI on est en début d'année, les élèves existants doivent être transférés en 
            ' classe de sortie avant la mise à jour, au cas où un élève changerait de classe.
            If IsImportSiecleDebutAnnee() Then
                ' Runs inside the same transaction as the row loop, so a later failure or
                ' cancellation also undoes this move.
                DeplacerElevesEnClasseSortie()
            End If

            'Rapport
            Variables.Rapport.Add("Fichier Siècle importé : " & _FichierEleves_Source & vbCrLf)

            'Mise à jour ou ajout des fiches
            iNbMaj = 0
            iNbAdd = 0
            iNbNonTraites = 0

            'Boucle
            For Each drHote In _Donnees.Tables("Eleves").Rows

                'Selon la case Hote_Id
                Select Case drHote("Hote_Id")

                    'Mise à jour de la fiche
                    Case Is > 0
                        ' A positive Hote_Id marks a row matched to an existing record. This case
                        ' is tested before the two constants.
                        MettreAJourFiche(drHote)
                        iNbMaj += 1

                    'Insertion de la fiche
                    Case Constantes.FICHE_NOUVELLE
                        InsererFiche(drHote)
                        iNbAdd += 1

                    'Fiche doublon (pas traité)
                    Case Constantes.FICHE_DOUBLON
                        Variables.fMain.SetStatusMessage("Doublon : " & drHote("Hote_Elenom").ToString & " " & drHote("Hote_Elepre").ToString & " ...")
                        ' Duplicates are only reported and counted. Nothing is written for them,
                        ' and the loop carries on.
                        Variables.Rapport.Add(drHote("Hote_Elenom").ToString & " " & drHote("Hote_Elepre").ToString & " : non traité (doublon)", Color.Red)
                        iNbNonTraites += 1

                    Case Else
                        ' Any other Hote_Id aborts the whole import. The exception reaches the
                        ' Catch, which rolls back every row already written.
                        Throw New Exception("Un Hote_Id avec la valeur '" & drHote("Hote_Id").ToString & "', ça vient d'où ?")

                End Select

                'Statistiques progressbar
                bNonValide += 100.0 / _Donnees.Tables("Eleves").Rows.Count
                Variables.fMain.IncrementerProgressBar(bNonValide)

                'Pour évènements
                System.Windows.Forms.Application.DoEvents()

                'Escape pressed ?
                If EscapeDown Then
                    ' The flag is reset before asking, so one key press gives one prompt.
                    ' Answering No resumes the loop where it stopped.
                    EscapeDown = False
                    If MessageBox.Show("Arrêter le traitement en cours ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        ' Cancelling goes through the Catch, so all changes made so far in the
                        ' transaction are rolled back.
                        Throw New Exception("Commande annulée par l'utilisateur.")
                    End If
                End If

            Next drHote

            'Résumé
            Variables.Rapport.Add(vbCrLf & "Fiches modifiées : " & iNbMaj)
            Variables.Rapport.Add("Fiches ajoutées : " & iNbAdd)
            ' Printed in red even when the count is zero.
            Variables.Rapport.Add("Fiches non traitées : " & iNbNonTraites, Red)

            'Message
            Variables.fMain.SetStatusMessage("Vérification des données")

            'Vérification des unicités en fin d'importation
            VerifierUnicitesApresImport()

            'Libération variables
            drHote = Nothing

            'Pour évènements
            System.Windows.Forms.Application.DoEvents()

            'Escape pressed ?
            If EscapeDown Then Throw New Exception("Commande annulée par l'utilisateur.")

            'Commit de la transaction
            If Not BDD.CommitTransaction(False) Then Throw New Exception(BDD.ErrorMessage)
            ' Cleared straight after the commit so that a failure in Close is not followed by a
            ' rollback attempt on committed data.
            bTransactionOpened = False

            'Fermeture de la connection
            If Not BDD.Close() Then Throw New Exception(BDD.ErrorMessage)

            'Message
            Variables.fMain.SetStatusMessage("Importation terminée")

            ' Reached only when every step, including the closing of the connection, has
            ' succeeded.
            ImporterEleves = True

        Catch exp As Exception

            ' drHote is still set when the error came from inside the loop, so the message names
            ' the student being processed.
            If drHote Is Nothing Then
                LogErreur(exp.Message, True, True)
            Else
                LogErreur("Erreur lors du traitement de '" & drHote("Hote_Elenom") & " " & drHote("Hote_Elepre") & "' :" & vbCrLf & exp.Message, True, True)
            End If

            ' Rollback is tried only when a transaction was opened and the connection is still
            ' open. Rollback and close failures are shown rather than rethrown, so the function
            ' still returns False.
            If bTransactionOpened AndAlso BDD.IsOpen Then
                If Not BDD.RollbackTransaction(False) Then MessageBox.Show(BDD.ErrorMessage, Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                If Not BDD.Close Then MessageBox.Show(BDD.ErrorMessage, Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

            'Message
            Variables.fMain.SetStatusMessage("Erreur lors de l'importation")

            ImporterEleves = False
        Finally
            ' Runs on every path, so the hourglass cursor set at the start never stays after a
            ' success or a failure.
            Cursor.Current = Curseur(Curseurs.csDefaut)
        End Try

    End Function

    ''' <summary>
    ''' Returns True for months July through October inclusive. For example, 15 September gives
    ''' month 9, so True; 3 November gives month 11, so False.
    ''' </summary>
    Public Function IsImportSiecleDebutAnnee() As Boolean

        Dim dDateDuJour As Date = Now

        'Import effectué de juillet (7) à octobre (10)
        If dDateDuJour.Month >= 7 AndAlso Now.Month <= 10 Then
            Return True
        End If

        Return False

    End Function

#End Region


#Region "Recherche des fichiers nécessaires"

    ''' <summary>
    ''' Returns True even when some files are missing; a missing file leaves its path fields as
    ''' empty strings. It returns False only when an exception escapes, and then every path field
    ''' and the RNE are cleared.
    ''' </summary>
    Public Function AttribuerCheminEtLocaliserFichiers(ByVal sChemin As String) As Boolean

        Try

            ' Every archive is extracted into this one folder, so files from different archives
            ' end up side by side.
            Dim sTempFolder As String = Path.Combine(Variables.AppDir, "Temp")

            'Attribution chemin
            _Chemin = sChemin

            'Raz des variables de fichiers
            _FichierEleves_Source = ""
            _FichierEleves_XLS = ""
            _FichierIBAN_Source = ""
            _FichierIBAN_XML = ""
            _FichierJours_Source = ""
            _FichierJours_XLS = ""

            'Raz des variables diverses
            _RNESansLettre = ""

#Region "Recherche fichier élèves"

            Try
                ' Any exception here, including the one raised when no file is returned and
                ' FullName is read, leaves the path empty instead of aborting the search.
                _FichierEleves_Source = GetFichierLePlusRecentDansRepertoire(sChemin, Constantes.FICHIER_ELEVES_ZIP).FullName
            Catch ex As Exception
                _FichierEleves_Source = ""
            End Try

#End Region

            'Décompression des fichiers et ajout du chemin du fichier XLS
            If System.IO.File.Exists(_FichierEleves_Source) Then

                ' One ZIP helper instance serves all three extractions within this block.
                With New VELRELIA.IO.ZIP

                    'Unzip
                    .Unzip(_FichierEleves_Source, sTempFolder)
                    ' The XLS path is built from a fixed name. Whether the archive really
                    ' contained that file is not checked here.
                    _FichierEleves_XLS = Path.Combine(sTempFolder, Constantes.FICHIER_ELEVES)

                    'Récup du RNE à partir du fichier élèves
                    GetRNESansLettreDepuisFichierEleves()

                    ' The IBAN and passage-day files are searched only when an RNE could be read
                    ' from the student file. Otherwise their paths stay empty.
                    If _RNESansLettre.Length > 0 Then

                        'Recherche fichier IBAN : RNE complété par des 0
                        Dim FichierIBAN As FileInfo = GetFichierLePlusRecentDansRepertoire(sChemin, Constantes.FICHIER_IBAN_ZIP.Replace("[RNE]", _RNESansLettre.PadLeft(7, "0"c) & "?"))

                        If FichierIBAN IsNot Nothing Then
                            _FichierIBAN_Source = FichierIBAN.FullName
                            If System.IO.File.Exists(_FichierIBAN_Source) Then
                                .Unzip(_FichierIBAN_Source, sTempFolder)
                                ' The first matching file in the temp folder is taken. If none
                                ' matches, indexing element 0 throws, and the outer Catch clears
                                ' all paths and returns False.
                                _FichierIBAN_XML = Directory.GetFiles(sTempFolder, Constantes.FICHIER_IBAN.Replace("[RNE]", _RNESansLettre.PadLeft(7, "0"c) & "?"))(0)
                            Else
                                _FichierIBAN_Source = ""
                            End If

                        ElseIf _RNESansLettre.StartsWith("620") Then

                            ' Spécifique RNE620xxxx
                            Dim sRNEMod = "620" & _RNESansLettre.Substring("620".Length).PadLeft(7 - "620".Length, "0"c)
                            ' Keeps the "620" prefix and zero-pads the remainder to 4 characters.
                            ' For example, "620123" gives "620" and "0123", so "6200123?", whereas
                            ' plain padding would have given "0620123?".
                            FichierIBAN = GetFichierLePlusRecentDansRepertoire(sChemin, Constantes.FICHIER_IBAN_ZIP.Replace("[RNE]", sRNEMod & "?"))

                            If FichierIBAN IsNot Nothing Then
                                _FichierIBAN_Source = FichierIBAN.FullName
                                If System.IO.File.Exists(_FichierIBAN_Source) Then
                                    .Unzip(_FichierIBAN_Source, sTempFolder)
                                    _FichierIBAN_XML = Directory.GetFiles(sTempFolder, Constantes.FICHIER_IBAN.Replace("[RNE]", sRNEMod & "?"))(0)
                                Else
                                    _FichierIBAN_Source = ""
                                End If
                            End If

                        Else

                            ' Si pas de fichier trouvé pour l'IBAN : RNE complété par des 9
                            FichierIBAN = GetFichierLePlusRecentDansRepertoire(sChemin, Constantes.FICHIER_IBAN_ZIP.Replace("[RNE]", _RNESansLettre.PadLeft(7, "9"c) & "?"))
                            If FichierIBAN IsNot Nothing Then
                                _FichierIBAN_Source = FichierIBAN.FullName
                                If System.IO.File.Exists(_FichierIBAN_Source) Then
                                    .Unzip(_FichierIBAN_Source, sTempFolder)
                                    _FichierIBAN_XML = Directory.GetFiles(sTempFolder, Constantes.FICHIER_IBAN.Replace("[RNE]", _RNESansLettre.PadLeft(7, "9"c) & "?"))(0)
                                Else
                                    _FichierIBAN_Source = ""
                                End If
                            End If

                        End If


#Region "Jours de passage"

                        ' The passage-day archive is searched whatever the outcome of the IBAN
                        ' search, but only once an RNE was found.
                        Dim FichierJours As FileInfo = GetFichierLePlusRecentDansRepertoire(sChemin, Constantes.FICHIER_JOURS_PASSAGE_ZIP)
                        If FichierJours IsNot Nothing Then
                            _FichierJours_Source = FichierJours.FullName
                            If System.IO.File.Exists(_FichierJours_Source) Then
                                .Unzip(_FichierJours_Source, sTempFolder)
                                _FichierJours_XLS = Path.Combine(sTempFolder, Constantes.FICHIER_JOURS_PASSAGE)
                                ' A file rejected by IsFichierJourRattache has both paths cleared,
                                ' so later steps treat it as absent, although its contents stay
                                ' extracted in the temp folder.
                                If Not IsFichierJourRattache() Then
                                    _FichierJours_Source = ""
                                    _FichierJours_XLS = ""
                                End If
                            Else
                                _FichierJours_Source = ""
                            End If
                        End If

#End Region

                    End If

                End With

            Else
                _FichierEleves_Source = ""
            End If

            Return True

        Catch ex As Exception

            'Affichage de l'erreur
            LogErreur(ex.Message, True, True)

            'Raz des variables de chemin
            _Chemin = ""
            _FichierEleves_Source = ""
            _FichierEleves_XLS = ""
            _FichierIBAN_Source = ""
            _FichierIBAN_XML = ""
            _FichierJours_Source = ""
            _FichierJours_XLS = ""

            'Raz des variables diverses
            _RNESansLettre = ""

            Return False

        Finally
            ' The status bar is cleared on both success and failure.
            Variables.fMain.SetStatusMessage("")
        End Try

    End Function

#End Region


#Region "Vérifications"

    ''' <summary>
    ''' Vérifie l'unicité des I.N.E. avant l'importation
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub VerifierUnicitesAvantImport()

        'HoteInfos_Ine
        If Not IsChampUniqueAvantImport("I.N.E.", "HoteInfos_Ine", "00000000000", True) Then
            ' Throwing rather than returning False means that, when called from ImporterEleves,
            ' the import aborts and rolls back before any row is written.
            Throw New Exception("Problème de non unicité pour le champ I.N.E. détecté avant importation. Importation annulée")
        End If

    End Sub

#End Region


#Region "Droit de restauration"


    ''' <summary>
    ''' Maps Jour 0–6 to a label, with 0 meaning Sunday, and appends " Soir" for dinner; any other
    ''' value gives "Aucun accès". For example, Jour 3 with dinner gives "3-Mercredi Soir". An
    ''' existing grid with that label is reused from _TableDroitResto; otherwise one is created.
    ''' Either way the host is then linked to it.
    ''' </summary>
    Private Function AjouterGrilleResto(ByVal Hote_Id As Integer, ByVal Jour As Integer, ByVal bDinerEtNonPasDejeuner As Boolean) As Integer

        Dim DroitResto_Id As Integer
        Dim drCurrentGrille() As DataRow

        Dim sSelectGrilleResto As String = ""

        Select Case Jour
            Case 0 : sSelectGrilleResto = "7-Dimanche"
            Case 1 : sSelectGrilleResto = "1-Lundi"
            Case 2 : sSelectGrilleResto = "2-Mardi"
            Case 3 : sSelectGrilleResto = "3-Mercredi"
            Case 4 : sSelectGrilleResto = "4-Jeudi"
            Case 5 : sSelectGrilleResto = "5-Vendredi"
            Case 6 : sSelectGrilleResto = "6-Samedi"
            Case Else : sSelectGrilleResto = "Aucun accès"
        End Select
        If bDinerEtNonPasDejeuner Then sSelectGrilleResto += " Soir"

        'Déterminer si la grille existe déjà ou pas !
        drCurrentGrille = _TableDroitResto.Select("DroitResto_Lib = " & Convert.ToTxtBDD(sSelectGrilleResto))

        ' CreateGridResto returns -1 on any database failure, so the check below catches a failed
        ' creation as well as a stored Id of 0.
        DroitResto_Id = 0

        If drCurrentGrille.Length = 0 Then
            'SI pas, la créer !
            DroitResto_Id = CreateGridResto(Jour, bDinerEtNonPasDejeuner)
        Else
            'Si Oui, récupérer Id existant la concernant depuis la table en mémoire
            DroitResto_Id = CInt(drCurrentGrille(0)("DroitResto_Id"))
        End If

        If DroitResto_Id < 1 Then
            Throw New Exception("Erreur lors de la création d'une nouvelle grille.")
        End If

        InsertHoteDroitResto(Hote_Id, DroitResto_Id)

    End Function

    ''' <summary>
    ''' Reserves a new Id, inserts the TSF_DroitResto header, writes weekly grid rows for three
    ''' usages, then reloads the in-memory table. It returns -1 as soon as any database step fails.
    ''' Nothing is undone here; that is left to the caller's transaction.
    ''' </summary>
    Private Function CreateGridResto(ByVal Jour As Integer, ByVal bDinerEtNonPasDejeuner As Boolean) As Integer

        Dim sSql As String
        Dim ds As New DataSet
        Dim i As Integer
        Dim DroitResto_Id As Integer
        Dim [Lib] As String = ""
        Dim _lst As New ArrayList

        'Récupérer Id Auto
        If Not BDD.ExecuteStoredProcedure("SELECT NextId('TSF_DroitResto')", ds, False) Then Return -1
        ' The Id is read from NextId before the insert so that the grid rows below can reference
        ' it.
        DroitResto_Id = CInt(ds.Tables(0).Rows(0).Item(0))

        'Créer le tableau de String vide pour la grille
        'La chaîne doit faire 12 * 6 = 72
        For i = 0 To 6
            ' Seven entries, indexed 0 for Sunday through 6 for Saturday, matching the Dim…Sam
            ' column order used in InsertOrUpdateDroitRestoGrille.
            _lst.Add(New String("0"c, 72))
        Next i

        Select Case Jour
            Case 0 : [Lib] = "7-Dimanche"
            Case 1 : [Lib] = "1-Lundi"
            Case 2 : [Lib] = "2-Mardi"
            Case 3 : [Lib] = "3-Mercredi"
            Case 4 : [Lib] = "4-Jeudi"
            Case 5 : [Lib] = "5-Vendredi"
            Case 6 : [Lib] = "6-Samedi"
            Case Else : [Lib] = "Aucun accès"
        End Select
        If bDinerEtNonPasDejeuner Then [Lib] += " Soir"

        'Insérer en BDD
        sSql = " INSERT INTO TSF_DroitResto "
        sSql += " (DroitResto_Id, Appli_Id, DroitResto_Elecom, DroitResto_Lib, DroitResto_Borne, DroitResto_En_Service"
        sSql += " ) VALUES ( "
        sSql += DroitResto_Id & ","
        sSql += 1 & "," 'Appli_Id = 1 --> Restauration
        sSql += 0 & "," 'DroitResto_Elecom = 0
        sSql += Convert.ToTxtBDD([Lib]) & ","
        ' Bitmask with the lowest n bits set, where n is Appli_Nb_Bornes_Used. For example, 3
        ' gives 2^3 − 1 = 7, binary 111.
        sSql += (2 ^ Variables.ListAppli(1).Appli_Nb_Bornes_Used) - 1 & ","
        sSql += " True)" 'DroitResto_En_Service

        'Exécution Req SSQL
        If Not BDD.ExecuteInsert(sSql, False) Then Return -1

        'Création de la grille par défaut avec _Lst
        'Départ Semaine 1 (2^1)
        For i = 1 To Variables.ConfigGeneral.Config_Nb_Semaine
            ' All-zero grids are written first, for each week from 1 to Config_Nb_Semaine; with 0
            ' weeks, no grid row is written. With dinner, zeros go to DejEtNonSco and
            ' DinerSeulement; without dinner, to DejEtNonSco and DejeunerSeulement.
            If InsertOrUpdateDroitRestoGrille(DroitResto_Id, Usage.DejEtNonSco, i, _lst) = ResultatModification.Erreur Then Return -1
            If InsertOrUpdateDroitRestoGrille(DroitResto_Id, IIf(bDinerEtNonPasDejeuner, Usage.DinerSeulement, Usage.DejeunerSeulement), i, _lst) = ResultatModification.Erreur Then Return -1
        Next i
        'Modification du seul jour valorisé par rapport à la liste vide
        If Jour >= 0 AndAlso Jour <= 6 Then _lst(Jour) = New String("1"c, 72)
        'Départ Semaine 1 (2^1)
        For i = 1 To Variables.ConfigGeneral.Config_Nb_Semaine
            ' The filled grid goes to the usage not written above: DejeunerSeulement when dinner
            ' is chosen, DinerSeulement otherwise.
            If InsertOrUpdateDroitRestoGrille(DroitResto_Id, IIf(bDinerEtNonPasDejeuner, Usage.DejeunerSeulement, Usage.DinerSeulement), i, _lst) = ResultatModification.Erreur Then Return -1
        Next i

        'Récupérer la table des DroitResto mise à jour
        RemplirTableDroitResto()

        'Retourner l'Id nouvellement crée
        Return DroitResto_Id


    End Function

    ''' <summary>
    ''' Looks up the grid row for this DroitResto, usage and week. If exactly one exists and all
    ''' seven day strings match, it returns NonModifie. If one exists but differs, it deletes that
    ''' row and inserts a new one, returning Modifie. With zero or several rows found, it inserts
    ''' without deleting anything. Any database failure returns Erreur.
    ''' </summary>
    Private Function InsertOrUpdateDroitRestoGrille(ByVal DroitResto_Id As Integer, ByVal Usage As Usage, ByVal numSemaine As Integer, ByVal lstGrille As ArrayList) As ResultatModification

        'Vérifier si le hote a une grille existante ou pas pour la semaine "numSemaine"
        Dim sSql As String
        Dim ds As New DataSet
        sSql = "  SELECT * "
        sSql += " FROM TSF_DroitRestoGrille"
        sSql += " WHERE DroitResto_Id = " & DroitResto_Id
        sSql += "   AND DroitRestoGrille_Usage = " & Usage
        sSql += "   AND DroitRestoGrille_Semaine = " & numSemaine
        If Not BDD.ExecuteSelect(sSql, "DroitRestoGrilleExistant", ds, False) Then Return ResultatModification.Erreur

        'Soit il existe et on doit vérifier que les valeurs sont identiques
        'Soit y'en a pas et on doit le créer en inserant la grille
        If ds.Tables("DroitRestoGrilleExistant").Rows.Count = 1 Then
            Dim dr As DataRow = ds.Tables("DroitRestoGrilleExistant").Rows(0)
            'Vérification si une modif est nécessaire en fonction de Lst
            If Not (dr("DroitRestoGrille_Dim") <> lstGrille(0) OrElse _
                    dr("DroitRestoGrille_Lun") <> lstGrille(1) OrElse _
                    dr("DroitRestoGrille_Mar") <> lstGrille(2) OrElse _
                    dr("DroitRestoGrille_Mer") <> lstGrille(3) OrElse _
                    dr("DroitRestoGrille_Jeu") <> lstGrille(4) OrElse _
                    dr("DroitRestoGrille_Ven") <> lstGrille(5) OrElse _
                    dr("DroitRestoGrille_Sam") <> lstGrille(6)) Then
                'Déjà Existant et identique : OK
                'Aucun changement
                Return ResultatModification.NonModifie
            Else
                'Déjà Existant mais différent : remplacement de la grille par son nouveau format
                sSql = " DELETE FROM TSF_DroitRestoGrille WHERE DroitRestoGrille_Id = " & dr("DroitRestoGrille_Id")
                ' After a successful delete, execution falls through to the same insert used for a
                ' missing grid.
                If Not BDD.ExecuteDelete(sSql, False) Then Return ResultatModification.Erreur
            End If
        End If

        'Pas encore créé en BDD : on le créé
        sSql = " INSERT INTO TSF_DroitRestoGrille "
        sSql += " (DroitRestoGrille_Id, DroitResto_Id, "
        sSql += " DroitRestoGrille_Dim, DroitRestoGrille_Lun, DroitRestoGrille_Mar, "
        sSql += " DroitRestoGrille_Mer, DroitRestoGrille_Jeu, DroitRestoGrille_Ven, "
        sSql += " DroitRestoGrille_Sam,"
        sSql += " DroitRestoGrille_Usage, DroitRestoGrille_Semaine "
        sSql += " ) VALUES ( "
        ' The new row's Id is generated by NextId inside the INSERT itself, not read beforehand.
        sSql += " NextId('TSF_DroitRestoGrille'),"
        sSql += DroitResto_Id & ","
        sSql &= "'" & lstGrille(0) & "',"
        sSql &= "'" & lstGrille(1) & "',"
        sSql &= "'" & lstGrille(2) & "',"
        sSql &= "'" & lstGrille(3) & "',"
        sSql &= "'" & lstGrille(4) & "',"
        sSql &= "'" & lstGrille(5) & "',"
        sSql &= "'" & lstGrille(6) & "',"
        sSql += Usage & ","
        sSql &= numSemaine
        sSql += ")"
        If Not BDD.ExecuteInsert(sSql, False) Then Return ResultatModification.Erreur

        Return ResultatModification.Modifie


    End Function

#End Region

   
#Region "HotesNonTraites"

    ''' <summary>
    ''' Wraps the single duplicate in an array. A Nothing drDoublon becomes a one-element array that
    ''' the loop skips, so only the rejected row is recorded.
    ''' </summary>
    Private Sub AjouterHoteNonTraite(ByVal drImport As DataRow, ByVal drDoublon As DataRow, ByVal sRaison As String)

        'Appel de la méthode avec un tableau de doublons
        AjouterHoteNonTraite(drImport, New DataRow() {drDoublon}, sRaison)

    End Sub

    Private Sub AjouterHoteNonTraite(ByVal drImport As DataRow, ByVal rowsDoublon() As DataRow, ByVal sRaison As String)

        'Créer un dataRow dans _DataSetHotesNonTraites.Tables("HotesNonTraites")
        Dim drHTNTIns As DataRow = _DataSetHotesNonTraites.Tables("HotesNonTraites").NewRow
        ' Sequential 1-based number: the third rejected host gets 3. It is copied into each
        ' Doublon row to link duplicates to their host.
        drHTNTIns.Item("NumLigneHNT") = _DataSetHotesNonTraites.Tables("HotesNonTraites").Rows.Count + 1
        drHTNTIns.Item("Hote_Elenom") = drImport.Item("Hote_Elenom")
        drHTNTIns.Item("Hote_Elepre") = drImport.Item("Hote_Elepre")
        ' An empty birth date is stored as DBNull rather than a default date.
        drHTNTIns.Item("Hote_Naissance") = IIf(drImport.Item("Hote_Naissance") = Nothing, DBNull.Value, drImport.Item("Hote_Naissance"))
        drHTNTIns.Item("HoteInfos_Ine") = drImport.Item("HoteInfos_Ine")
        drHTNTIns.Item("HoteInfos_Elenoet") = drImport.Item("HoteInfos_Elenoet")
        drHTNTIns.Item("Raison") = sRaison
        _DataSetHotesNonTraites.Tables("HotesNonTraites").Rows.Add(drHTNTIns)

        For Each rowElt As DataRow In rowsDoublon

            If rowElt IsNot Nothing Then

                'Créer un dataRow de _DataSetHotesNonTraites.Tables("Doublon")
                Dim drDoublonIns As DataRow = _DataSetHotesNonTraites.Tables("Doublon").NewRow
                drDoublonIns.Item("NumLigneHNT") = drHTNTIns.Item("NumLigneHNT")
                drDoublonIns.Item("Hote_Elenom") = rowElt.Item("Hote_Elenom")
                drDoublonIns.Item("Hote_Elepre") = rowElt.Item("Hote_Elepre")
                ' Also tests for DBNull first, because duplicate rows may come from
                ' database-backed tables where the date is DBNull.
                drDoublonIns.Item("Hote_Naissance") = IIf(CBool(IsDBNull(rowElt.Item("Hote_Naissance"))) OrElse CBool(rowElt.Item("Hote_Naissance") = Nothing), DBNull.Value, rowElt.Item("Hote_Naissance"))
                drDoublonIns.Item("HoteInfos_Ine") = rowElt.Item("HoteInfos_Ine")
                drDoublonIns.Item("HoteInfos_Elenoet") = rowElt.Item("HoteInfos_Elenoet")

                ' A row counts as coming from the imported file when its table has the
                ' ID_ELEVE_ETAB_SIECLE column; any other row is labelled "TS".
                If rowElt.Table.Columns.Contains("ID_ELEVE_ETAB_SIECLE") Then
                    'Source = FIchier
                    drDoublonIns.Item("Source") = "Fichier"
                Else
                    'Source = Tableau de Scolarité
                    drDoublonIns.Item("Source") = "TS"
                End If

                _DataSetHotesNonTraites.Tables("Doublon").Rows.Add(drDoublonIns)

            End If

        Next

    End Sub

#End Region


End Class
