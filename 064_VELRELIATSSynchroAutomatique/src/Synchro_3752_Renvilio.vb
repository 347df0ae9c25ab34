Imports System.IO
Imports VELRELIA.Global

Public Class Synchro_3752_Renvilio

    Inherits SynchroRacine

    ' Constantes globales
    Const REP_DISTANT As String = "C:\LorbeVo"
    Const FIC_DISTANT As String = "lorbevo.csv"
    Const LIBELLE_QUALITE As String = "Commensal"

    ' Variables globales
    Private sFichierImport As String


    ' Constructeur standard
    '-----------------------
    Sub New()

        Try

            ' Initialiser le nom du fichier source
            If Not Me.InitialiserNomFichierSource() Then

                ' Avant de jeter une exception, afficher un message à l'utilisateur
                If Not bDepuisService Then MessageBox.Show("Le fichier journalier contenant le personnel de l'Hotel de Renvilio n'a pas été trouvé.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' This is caught just below. It is logged and the process ends. The message box is
                ' shown only when not running as a service.
                Throw New Exception("Le fichier journalier contenant le personnel de l'Hotel de Renvilio n'a pas été trouvé.")

            End If

        Catch fatalError As Exception

            ' Ecrire un message dans le fichier log (et sur la sortie standard)
            EcritLog(fatalError.Message, True, True)

            ' Quitter immédiatement l'application
            End

        End Try

    End Sub 'New

    ' IsSynchroRequise()
    '-------------------
    Friend Overrides Function IsSynchroRequise() As Boolean ' Synchro_3752_Renvilio

        ' Retourner VRAI (synchro requise) si aucun import n'a eu lieu
        ' aujourd'hui (date de la dernière synchro antérieure à aujourd'hui)
        ' ------------------------------------------------------------------
        Dim dDerniereSynchro As Date = Evenement.GetLastEventSynchroReussie(Acte.ImportAutre, SousActe.SansObjet)
        ' A sync is needed when no successful import of this kind has been recorded today.
        If dDerniereSynchro = Date.MinValue OrElse dDerniereSynchro < Now.Date Then

            Return True

        Else

            ' Ajouter une clause supplémentaire pour vérifier que
            ' la sous-synchro a bien été poussée jusqu'au bout
            ' (bug des imports en erreur mais indiqués réussis)
            ' --------------------------------------------------
            Dim dsData As New DataSet
            Dim sSql As String

            sSql = "  SELECT EventSynchro_Id"
            sSql = sSql & " FROM TSF_EventSynchro"
            sSql = sSql & " WHERE EventSynchro_Date_Heure::date = " & VELRELIA.Conversion.Convert.ToDateBDD(Now.Date)
            sSql = sSql & "   AND EventSynchro_Ok = True"
            sSql = sSql & "   AND EventSynchro_Acte = " & Acte.ImportAutre
            ' Even with a success today, a new sync is needed unless a successful event today
            ' names the source file in its detail. The name is found by substring match.
            sSql = sSql & "   AND POSITION(" & VELRELIA.Conversion.Convert.ToTxtBDD(Me.sFichierSource) & " IN EventSynchro_Detail) > 0 "

            If Not BDD.ExecuteSelect(sSql, "SynchroRequise", dsData) Then _
                Throw New Exception(BDD.ErrorMessage)

            ' Synchro requise si aucune synchro passée n'a traité le fichier source
            Return (dsData.Tables("SynchroRequise").Rows.Count = 0)

        End If

    End Function ' Synchro_3752_Renvilio / IsSynchroRequise

    ' PreparerContenuFenetreAvancement()
    '-----------------------------------
    Protected Overrides Sub PreparerContenuFenetreAvancement() ' Synchro_3752_Renvilio

        ' Initialiser le titre de la fenêtre
        fAvancement.DefinirTitre("Synchronisation du personnel de l'Hotel de Renvilio")

        ' Etapes toujours affichées
        fAvancement.AjouterEtape("Recopie en local du fichier quotidien")
        fAvancement.AjouterEtape("Préparation du fichier au format de l'import Lorbevo")
        fAvancement.AjouterEtape("Mise à jour des fiches des commensaux (cette étape peut être longue)")

    End Sub ' Synchro_3752_Renvilio / PreparerContenuFenetreAvancement

    ' Synchroniser()
    '---------------
    Friend Overrides Function Synchroniser(ByRef rapport As String) As Boolean ' Synchro_3752_Renvilio

        ' Déclencher l'étape 1 (traitement multi-thread)
        DeclencherEtape_MultiThread("  RecopieEnLocal ... ", AddressOf MT1_RecopieEnLocal, "Recopie en local du fichier quotidien")

        ' Déclencher l'étape 2 (traitement multi-thread)
        DeclencherEtape_MultiThread("  PreparerFichierImport ... ", AddressOf MT2_PreparerFichierImport, "Préparation du fichier au format de l'import Lorbevo")

        ' Déclencher l'étape 3 (traitement multi-thread)
        DeclencherEtape_MultiThread("  ImporterFiches ... ", AddressOf MT3_ImporterFiches, "Mise à jour des fiches des commensaux")

        ' Initialiser le compte rendu et retourner VRAI
        rapport = "Importation des fiches du personnel du fichier '" & Me.sFichierSource & "' réalisée avec succès."
        Return True

    End Function ' Synchro_3752_Renvilio / Synchroniser

    ' GetMessageSynchroNonRequise()
    '------------------------------
    Friend Overrides Function GetMessageSynchroNonRequise() As String ' Synchro_3752_Renvilio

        Return "Les toutes dernières fiches du jour provenant" & vbCrLf & _
               "de l'Hotel de Renvilio ont déjà été traitées." & vbCrLf & vbCrLf & _
               "Voulez-vous les synchroniser à nouveau ?"

    End Function ' Synchro_3752_Renvilio / GetMessageSynchroNonRequise

    ' GetMessageSynchroPrete()
    '-------------------------
    Friend Overrides Function GetMessageSynchroPrete() As String ' Synchro_3752_Renvilio

        Return "La synchronisation quotidienne des fiches du personnel" & vbCrLf & _
               "de l'Hotel de Renvilio est prête à démarrer." & vbCrLf & vbCrLf & _
               "Voulez-vous continuer ?"

    End Function ' Synchro_3752_Renvilio / GetMessageSynchroPrete

    ' InitialiserNomFichierSource()
    '------------------------------
    Private Function InitialiserNomFichierSource() As Boolean ' Synchro_3752_Renvilio

        ' Renseigner le nom du fichier source et retourner un code indiquant si ce fichier existe
        Try

            Dim sNomLong As String = Path.Combine(REP_DISTANT, FIC_DISTANT)
            If File.Exists(sNomLong) Then Me.sFichierSource = sNomLong

        Catch

            Me.sFichierSource = ""

        End Try

        ' Returns True only when the daily file was found under the fixed folder.
        Return (Me.sFichierSource.Length > 0)

    End Function ' Synchro_3752_Renvilio / InitialiserNomFichierSource

    ' Etape 1 multi-thread - Recopie du fichier source en local
    ' ---------------------------------------------------------
    Private Sub MT1_RecopieEnLocal() ' Synchro_3752_Renvilio

        ' Each step starts with no error. Failures are reported through this message and are never
        ' thrown out of the step.
        sExceptionMessage = ""

        Try

            ' Recopier le fichier distant en local et modifier la valeur du nom du fichier source
            ' -----------------------------------------------------------------------------------
            Me.sFichierSource = Variables.AppDir & "\Temp\" & Path.GetFileName(Me.sFichierSource)
            ' An existing local copy is overwritten.
            File.Copy(Path.Combine(REP_DISTANT, FIC_DISTANT), Me.sFichierSource, True)

        Catch ex As Exception

            ' Erreur lors de la recopie du fichier source en local
            sExceptionMessage = "Erreur de recopie en local du fichier depuis le réseau." & vbCrLf & vbCrLf & "Détail:" & vbCrLf & ex.Message

        End Try

    End Sub ' Synchro_3752_Renvilio / MT1_RecopieEnLocal

    ' Etape 2 multi-thread - Préparation du fichier d'import Lorbevo
    ' ----------------------------------------------------------------
    Private Sub MT2_PreparerFichierImport() ' Synchro_3752_Renvilio

        ' Noter qu'il n'y a pas d'erreur au départ
        sExceptionMessage = ""

        ' Initialiser une variable utilisée en cas de debug
        Dim aDrDebug As DataRow = Nothing

        Try

            ' Déclarer les variables
            Dim dtRenvilio As DataTable, dtFichierTS As DataTable
            Dim dr As DataRow, drTS As DataRow
            Dim sEntete As String, sContenu As String
            Dim sCodeCSN As String, sCarte As String
            Dim sRegime As String

            ' Initialiser le nom du fichier d'import à produire
            sFichierImport = Variables.AppDir & "\Temp\FichierImportRenvilio.csv"
            ' Deleting the file from an earlier run prevents step 3 from importing old data when
            ' this run writes nothing.
            If File.Exists(sFichierImport) Then File.Delete(sFichierImport)

            ' Etape 1 - Remplir le datatable à partir du fichier distant
            ' ----------------------------------------------------------
            dtRenvilio = Conversion.Convert.FromCsvToDataTable(sFichierSource, sExceptionMessage, , ";", , System.Text.Encoding.GetEncoding(1252))
            If dtRenvilio Is Nothing Then Throw New Exception(sExceptionMessage)

            ' Etape 2 - Créer le datatable Lorbevo en copiant uniquement les lignes utiles
            ' -------------------------------------------------------------------------------
            dtFichierTS = New DataTable
            dtFichierTS.Columns.Add("Nom", GetType(String))
            dtFichierTS.Columns.Add("Prenom", GetType(String))
            dtFichierTS.Columns.Add("Identifiant", GetType(String))
            dtFichierTS.Columns.Add("Division", GetType(String))
            dtFichierTS.Columns.Add("Qualite", GetType(String))
            dtFichierTS.Columns.Add("Carte2", GetType(String))

            For Each dr In dtRenvilio.Rows
                aDrDebug = dr

                ' Contrôler que le nom est renseigné
                If dr("Last name").ToString.Trim.Length > 0 AndAlso dr("Last name").ToString.Trim.ToLower.CompareTo("n/a") <> 0 Then

                    ' Initialiser le code CSN et la carte deux à partir du numéro de série
                    sCodeCSN = "" : sCarte = ""
                    Try
                        sCodeCSN = dr("S/N")
                        ' Reverses the order of the first four character pairs of the serial
                        ' number, e.g. "A1B2C3D4" becomes "D4C3B2A1". Any characters after the
                        ' eighth are ignored.
                        sCarte = sCodeCSN.Substring(6, 2) & sCodeCSN.Substring(4, 2) & sCodeCSN.Substring(2, 2) & sCodeCSN.Substring(0, 2)
                        sCarte = sCarte.ToUpper
                        If sCarte.Length > 0 Then
                            Try
                                ' A card number that is already used by an earlier row is blanked,
                                ' so the first row keeps it. Any error during this lookup is
                                ' ignored and the card is kept.
                                If dtFichierTS.Select("Carte2 = " & Conversion.Convert.ToTxtBDD(sCarte)).Length > 0 Then sCarte = ""
                            Catch
                            End Try
                        End If
                    Catch
                        sCarte = ""
                    End Try

                    ' Ajouter la ligne si l'identifiant est renseigné et n'est ni "AUTO-ADDED", ni "N/A", ni "GUEST"
                    sRegime = Conversion.Convert.SiDbNull(dr("User ID"), Conversion.Convert.RetourDbNull.ZeroLengthString)
                    ' This variable holds the User ID column. The values "Auto-Added", "N/A" and
                    ' "Guest" are matched without regard to case.
                    If sRegime.Length > 0 AndAlso sRegime.ToLower.CompareTo("Auto-Added".ToLower) <> 0 AndAlso sRegime.ToLower.CompareTo("n/a".ToLower) <> 0 AndAlso sRegime.ToLower.CompareTo("Guest".ToLower) <> 0 Then
                        drTS = dtFichierTS.NewRow
                        drTS("Nom") = dr("Last name")
                        drTS("Prenom") = dr("First name")
                        drTS("Identifiant") = dr("User ID")
                        drTS("Division") = dr("User group")
                        drTS("Qualite") = LIBELLE_QUALITE
                        drTS("Carte2") = sCarte
                        dtFichierTS.Rows.Add(drTS)
                    End If

                End If

            Next

            ' Etape 3 - Créer le fichier d'import destiné à Lorbevo
            ' --------------------------------------------------------
            sEntete = "Nom;Prenom;Identifiant;Division;Qualite;Carte2"
            sContenu = ""
            For Each dr In dtFichierTS.Rows
                ' Values are written without quotes, so any ";" inside a value would shift the
                ' columns for the importer.
                sContenu = sContenu & dr("Nom") & ";" & dr("Prenom") & ";" & dr("Identifiant") & ";" & dr("Division") & ";" & dr("Qualite") & ";" & dr("Carte2") & vbCrLf
            Next
            ' When no row qualifies, no file is written. The earlier delete then makes step 3 skip
            ' both the card clearing and the import.
            If sContenu.Length > 0 Then
                File.WriteAllText(sFichierImport, sEntete & vbCrLf & sContenu)
            End If

        Catch ex As Exception
            sExceptionMessage = ex.Message
        End Try

    End Sub ' Synchro_3752_Renvilio / MT2_PreparerFichierImport

    ' Etape 3 multi-thread - Import des fiches
    ' ----------------------------------------
    Private Sub MT3_ImporterFiches() ' Synchro_3752_Renvilio

        ' Noter qu'il n'y a pas d'erreur au départ
        sExceptionMessage = ""

        Try

            ' Créer un fichier de mappage pour l'import
            ' -----------------------------------------
            Dim sFicMappage As String
            sFicMappage = Variables.AppDir & "\Temp\ImportMappageRenvilioFiches.xml"
            CreerFichierMappagePourImport(sFicMappage)

            ' Lancer l'import des fiches si le fichier source et le fichier de mappage
            ' existent bien tous deux
            ' -------------------------------------------------------------------------
            If File.Exists(Me.sFichierImport) AndAlso File.Exists(sFicMappage) Then

                ' Supprimer les cartes N°2 des personnes Renvilio (évite l'apparition de fiches "en double" dans Lorbevo
                ' à la suite d'un changement volontaire du code de carte)
                SupprimerCartes2PersonnesRenvilio()

                ' Lancer l'import des fiches
                Dim myProcess As New Process
                myProcess.StartInfo.FileName = Variables.AppDir & "\BIN\Import.exe"
                ' The separator given after -s must match the one used when the file was written.
                ' Paths are quoted so that they can contain spaces.
                myProcess.StartInfo.Arguments = "-i Fiche -f AUTRE -fic """ & Me.sFichierImport & """ -s ; -d """"""" & _
                                              " -e 1 -h " & LIBELLE_QUALITE & " -rc False -id IDENTIFIANT -c """ & sFicMappage & """"
                myProcess.Start()
                ' This blocks the worker thread until the importer ends. Any exit code other than
                ' zero counts as a failure.
                myProcess.WaitForExit()
                If myProcess.ExitCode <> 0 Then Throw New Exception("Erreur lors de l'import du fichier pour mettre à jour les fiches des commensaux de l'Hotel de Renvilio")

            End If

        Catch ex As Exception
            sExceptionMessage = ex.Message
        End Try

    End Sub ' Synchro_3752_Renvilio / MT3_ImporterFiches

    ' CreerFichierMappagePourImport()
    '-------------------------------
    Private Function CreerFichierMappagePourImport(ByVal sFichierMappage As String) As Boolean

        ' Each Selection value must match a header written in the import file, and NameTS gives
        ' the target field for that column.
        If File.Exists(sFichierMappage) Then File.Delete(sFichierMappage)
        Dim dsMappage As New DataSet("DocumentElement")
        dsMappage.Tables.Add("Mapping")
        dsMappage.Tables("Mapping").Columns.Add("NameTS")
        dsMappage.Tables("Mapping").Columns.Add("Selection")
        Me.AjouterMappage(dsMappage, "Hote_Elenom", "Nom")
        Me.AjouterMappage(dsMappage, "Hote_Elepre", "Prenom")
        Me.AjouterMappage(dsMappage, "HoteInfos_Identifiant", "Identifiant")
        Me.AjouterMappage(dsMappage, "Division_Divcod", "Division")
        Me.AjouterMappage(dsMappage, "Regime_Lib", "Qualite")
        Me.AjouterMappage(dsMappage, "Hote_Carte2", "Carte2")
        dsMappage.WriteXml(sFichierMappage)
        Return True

    End Function

    ' AjouterMappage()
    '-----------------
    Private Sub AjouterMappage(ByVal dsMappage As DataSet, ByVal sNameTS As String, ByVal sSelection As String)

        Dim dr As DataRow = dsMappage.Tables("Mapping").NewRow
        dr("NameTS") = sNameTS
        dr("Selection") = sSelection
        dsMappage.Tables("Mapping").Rows.Add(dr)

    End Sub

    ' SupprimerCartes2PersonnesRenvilio()
    '-----------------------------------
    Private Sub SupprimerCartes2PersonnesRenvilio()

        Dim sSql As String
        Dim dsHotes As New DataSet : Dim bBDDTrans As Boolean = False

        Try

            ' Démarrer une transaction sur la base de données
            Data.CommencerTransaction(True)
            ' The flag is set only after the transaction has started, so a rollback is tried only
            ' for a transaction that exists.
            bBDDTrans = True

            ' Etape 1 - Récupérer les personnes Renvilio disposant d'une carte N°2
            ' -------------------------------------------------------------------
            sSql = "  SELECT Hote_Id, Hote_Carte2"
            sSql = sSql & " FROM TSF_Hote"
            sSql = sSql & "   INNER JOIN TSF_Regime ON TSF_Regime.Regime_Id = TSF_Hote.Regime_Id"
            ' This limits the clearing to establishment 1 and to the "Commensal" diet, which is
            ' the same value written in the Qualite column. Only people fed by this import lose
            ' their card.
            sSql = sSql & " WHERE Hote_Elecom = 1"
            sSql = sSql & "   AND TSF_Hote.Etab_Id = 1"
            sSql = sSql & "   AND Regime_Lib = " & Conversion.Convert.ToTxtBDD(LIBELLE_QUALITE)
            sSql = sSql & "   AND LENGTH(TRIM(Hote_Carte2)) > 0"

            If Not BDD.ExecuteSelect(sSql, "Cartes2PersonnesRenvilio", dsHotes, False) Then Throw New Exception(BDD.ErrorMessage)

            ' Etape 2 - Supprimer les cartes N°2 des personnes trouvées et créer l'événement de modif de fiche correspondant
            ' -------------------------------------------------------------------------------------------------------------
            For Each dr As DataRow In dsHotes.Tables("Cartes2PersonnesRenvilio").Rows

                If Not BDD.ExecuteUpdate("UPDATE TSF_Hote SET Hote_Carte2 = '' WHERE Hote_Id = " & dr("Hote_Id"), False) Then Throw New Exception(BDD.ErrorMessage)
                ' The detail records the old card followed by "vers " with no new value, because
                ' the card is now empty.
                Evenement.SetEvenFiche(dr("Hote_Id"), Acte.ModificationFiche, dr("Hote_Carte2") & " vers ")

            Next

            ' Terminer la transaction
            Data.FinirTransaction(True) : bBDDTrans = False

        Catch ex As Exception

            ' Annuler la transaction en cours
            If bBDDTrans Then

                Try
                    ' Errors from the rollback are ignored so that the original exception is the
                    ' one passed on.
                    Data.AnnulerTransaction(True)
                Catch
                End Try

            End If

            ' Retransmettre l'erreur
            Throw ex

        End Try

    End Sub ' Synchro_3752_Renvilio / SupprimerCartes2PersonnesRenvilio

End Class ' Synchro_3752_Renvilio
