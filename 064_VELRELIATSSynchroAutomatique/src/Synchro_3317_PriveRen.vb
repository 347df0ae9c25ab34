Imports VELRELIA.Web
Imports VELRELIA.Global
Imports VELRELIA.Database
Imports VELRELIA.Conversion


''' <summary>
''' Daily synchro of the CIHL reservation file. It picks the newest file of the day on the FTP site,
''' converts it to the import format, then runs Import.exe twice: once for host records and once for
''' the day's reservations.
''' </summary>
Public Class Synchro_3317_PriveRen
    Inherits SynchroRacine


#Region "ATTRIBUTS"

  ' Objet FTP
  Private monFTP As New FTP_Progress

  ' Libellé de la division à utiliser
  Private Const LIBELLE_DIVISION_QUALITE As String = "CIHL"

  ' Fichier à importer
  Private sFichierImport As String

  ' Données de connexion au site FTP du CHU de Velberex
  Private Shared ReadOnly FTP_URL_CHU As String = "ftp://ftp.synchro.example"
  Private Shared ReadOnly FTP_USER_CHU As String = "ftp_user"
  Private Shared ReadOnly FTP_PWD_CHU As String = "<FTP_PASSWORD>"

  ' Borne self d'imputation des réservations
  Private Shared ReadOnly BORNE_SELF As String = 5

#End Region

#Region "CONSTRUCTEUR"

  ''' <summary>
  ''' On failure this ends the whole application with End, whether or not it was launched from the
  ''' service.
  ''' </summary>
  Friend Sub New()

    Try

      ' Détermination du nom de fichier des réservations quotidiennes à utiliser ...
      If InitialiserNomFichierSource() = False Then

        ' Si le lancement n'est pas depuis le service, message d'erreur ...
        If bDepuisService = False Then
          MessageBox.Show("Le fichier contenant les réservations du jour en provenance du CHU de Velberex n'a pas été trouvé.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

        ' Arreter la synchro ...
        Throw New Exception("Le fichier contenant les réservations du jour en provenance du CHU de Velberex n'a pas été trouvé.")

      End If

    Catch ex As Exception

      ' Afficher l'erreur (ici affichage fenêtre quoiqu'il arrive)
      EcritLog(ex.Message, True, True)

      ' Quitter l'application
      End

    End Try

  End Sub

#End Region

#Region "PRIVATE"

  ' Indique si la synchronisation est requise
  Friend Overrides Function IsSynchroRequise() As Boolean

    Dim dtLastSynchronisation As Date
    Dim PW As New DataSet
    Dim sSQL As String

    ' Déterminer si on a déjà synchronisé le fichier du jour ...
    dtLastSynchronisation = Evenement.GetLastEventSynchroReussie(Acte.GetSynchronisationDuFichierCSV, SousActe.[Nothing])
    ' An unset Date equals Nothing, so when no successful event exists, the code goes straight to
    ' returning True.
    If dtLastSynchronisation <> Nothing AndAlso dtLastSynchronisation >= Now.Date Then

      ' Si le contenu du fichier a été synchronisé avec succès aujourd'hui, aucune synchro requise ...
      sSQL = "  SELECT EventSynchro_Id"
      sSQL += " FROM TSF_EventSynchro"
      ' The timestamp is cast to a date so that any time of day today matches.
      sSQL += " WHERE EventSynchro_Date_Heure::date = " & Conversion.Convert.ToDateBDD(Now.Date)
      sSQL += "   AND EventSynchro_Ok = True"
      sSQL += "   AND EventSynchro_Acte = " & CStr(Acte.GetSynchronisationDuFichierCSV)
      ' A same-day success only blocks the synchro if its detail contains the current file name. A
      ' newer file for the same day therefore triggers a new synchro.
      sSQL += "   AND POSITION(" & Conversion.Convert.ToTxtBDD(sFichierSource) & " IN EventSynchro_Detail) > 0 "
      If BDD.ExecuteSelect(sSQL, "SynchroRequise", PW) = False Then
        Throw New Exception(BDD.ErrorMessage)
      Else
        ' True when no successful event today mentions this file, so it must still be
        ' synchronised.
        Return (PW.Tables("SynchroRequise").Rows.Count = 0)
      End If

    End If

    ' Si le contenu de ce fichier n'a pas encore été synchronisé ...
    Return True

  End Function

  ' Prépare le contenu de la fenêtre d'avancement
  Protected Overrides Sub PreparerContenuFenetreAvancement()

    fAvancement.DefinirTitre("Synchronisation des réservations provenant du CIHL de Velberex")
    fAvancement.AjouterEtape("Téléchargement du fichier quotidien par FTP")
    fAvancement.AjouterEtape("Préparation du fichier au format de l'import Lorbevo")
    fAvancement.AjouterEtape("Mise à jour des fiches des stagiaires CIHL (cette étape peut être longue)")
    fAvancement.AjouterEtape("Import des réservations du jour")

  End Sub

  ' Lance la synchronisation
  Friend Overrides Function Synchroniser(ByRef rapport As String) As Boolean

    ' Order matters. Step 2 reads the file downloaded by step 1, steps 3 and 4 read the file
    ' written by step 2, and host records are updated before reservations are imported for them.
    DeclencherEtape_MultiThread("  TelechargerFTP ... ", AddressOf MT1_TelechargerFTP, "Téléchargement du fichier quotidien par FTP")
    DeclencherEtape_MultiThread("  PreparerFichierImport ... ", AddressOf MT2_PreparerFichierImport, "Préparation du fichier au format de l'import Lorbevo")
    DeclencherEtape_MultiThread("  ImporterFiches ... ", AddressOf MT3_ImporterFiches, "Mise à jour des fiches")
    DeclencherEtape_MultiThread("  ImporterReservations ... ", AddressOf MT4_ImporterReservations, "Import des réservations du jour")

    ' Retour
    rapport = String.Format("Importation des réservations du fichier '{0}' réalisée avec succès.", sFichierSource)
    Return True

  End Function

  ' Renvoie le message à afficher quand la synchro n'est pas requise (si elle est lancée manuellement)
  Friend Overrides Function GetMessageSynchroNonRequise() As String
    Return "Les toutes dernières réservations du jour provenant" & vbCrLf & "du CHU de Velberex ont déjà été traitées." & vbCrLf & vbCrLf & "Voulez-vous les synchroniser à nouveau ?"
  End Function

  ' Renvoie le message à afficher quand la synchro est prête à démarrer (si elle n'est pas sur timer)
  Friend Overrides Function GetMessageSynchroPrete() As String
    Return "La synchronisation des réservations du jour provenant" & vbCrLf & "du CHU de Velberex est prête à démarrer." & vbCrLf & vbCrLf & "Voulez-vous continuer ?"
  End Function

  ' Initialisation du nom de fichier des réservations quotidiennes à utiliser
  Private Function InitialiserNomFichierSource() As Boolean

    Dim Contenu As DataSet
    Dim sNomFichier As String

    ' Récupérer la liste des fichiers disponibles sur le site FTP ...
    Contenu = monFTP.RecupererContenuRepertoire(FTP_URL_CHU, FTP_USER_CHU, FTP_PWD_CHU)

    ' Si problème à la connexion FTP
    If Contenu Is Nothing Then
      Return False
    End If

    ' Récupérer le fichier du jour le plus récent ...
    sFichierSource = ""
    ' An empty listing leaves sFichierSource empty, and the function returns False.
    For Each ligneContenu As DataRow In Contenu.Tables(0).Rows

      sNomFichier = CStr(ligneContenu.Item("Nom"))

      ' Si le nom du fichier correspond au format reçu des réservations du jour
      If Not ligneContenu.Item("IsRepertoire") AndAlso Text.RegularExpressions.Regex.IsMatch(sNomFichier.ToUpper, "PREMFS_JOUR_" & Now.ToString("yyyyMMdd") & "_[0-9]{4}.CSV") Then

        ' Si c'est le premier fichier trouvé OU si le fichier est postérieur au dernier fichier localisé
        If sFichierSource = "" OrElse sFichierSource.CompareTo(sNomFichier) < 0 Then
          sFichierSource = sNomFichier
        End If

      End If

    Next

    ' Succès si le nom du fichier a été initialisé
    Return sFichierSource.Length > 0

  End Function

  ' Étape 1 : Téléchargement du fichier du jour par FTP
  Private Sub MT1_TelechargerFTP()

    Dim eR_FTP As FTP_Progress.RETOUR_FTP

    ' The message is reset on entry so that an error from a previous step is not reported for this
    ' one.
    sExceptionMessage = ""

    ' Télécharger le fichier
    Try

      ' Download du fichier
      sFichierSource = AppDir & "\Temp\" & sFichierSource
      ' From here sFichierSource holds the local path. The remote name is rebuilt with
      ' GetFileName, and step 2 reads this local path.
      eR_FTP = monFTP.TelechargerFichier(sFichierSource, FTP_URL_CHU & "/" & IO.Path.GetFileName(sFichierSource), FTP_USER_CHU, FTP_PWD_CHU, Nothing, 0, 0)

      If eR_FTP = FTP_Progress.RETOUR_FTP.Echec_Cancel Then
        Throw New Exception("Téléchargement annulé")
      Else
        If eR_FTP = FTP_Progress.RETOUR_FTP.Echec_Autres Then
          Throw New Exception("Erreur de téléchargement du fichier depuis le site FTP." & vbCrLf & vbCrLf & "Détail:" & vbCrLf & monFTP.GetDerniereErreur)
        End If
      End If

    Catch ex As Exception

      ' Mémoriser l'erreur
      sExceptionMessage = ex.Message

    End Try

  End Sub

  ' Étape 2 : Préparation de l'import Lorbevo
  Private Sub MT2_PreparerFichierImport()

    sExceptionMessage = ""

    Dim drSource As DataRow = Nothing
    Dim sEnteteFichierCible As String
    Dim dtSource As DataTable
    Dim sFichierCible As String
    Dim sIdentifiant As String

    Try

      ' Reinitialiser le fichier
      sFichierImport = AppDir & "\Temp\FichierImportPriveRen.csv"
      ' The old file is deleted first so that, if this run writes no rows, steps 3 and 4 find no
      ' file and skip the import instead of reusing an earlier one.
      If IO.File.Exists(sFichierImport) Then
        IO.File.Delete(sFichierImport)
      End If

      ' Préparer l'entête du fichier d'import
      sEnteteFichierCible = "Nom;Prenom;Identifiant;Naissance;Division;Qualite;Carte2;Jour;Repas;Quantite"

      ' Charger le fichier source
      dtSource = Conversion.Convert.FromCsvToDataTable(sFichierSource, sExceptionMessage, "", ";", "", System.Text.Encoding.GetEncoding(1252), True)
      ' On failure FromCsvToDataTable fills sExceptionMessage, which becomes the error raised
      ' here.
      If dtSource Is Nothing Then Throw New Exception(sExceptionMessage)

      ' Créer le fichier en s'inspirant du fichier envoyé par le client
      sFichierCible = ""
      For Each drSource In dtSource.Rows

        ' Si le nom n'est pas valorisé on passe à la ligne suivante
        If drSource.Item("Nom agent").ToString.Trim.Length > 0 Then

          ' Calcul du numéro de badge
          Dim sIdentifiant16 As String = ""
          sIdentifiant = ""
          ' If any conversion throws, the identifier is left empty and the row is still written,
          ' with an empty Carte2.
          Try
            sIdentifiant16 = Conversion.Convert.Base10To16(CStr(drSource.Item("n° CSM (n° puce RFID)"))).PadLeft(8, "0"c)            'Base 10 vers hexa
            ' The badge number is read as decimal, turned into 8 hex digits, its four bytes are
            ' reversed and the result is turned back into decimal. For example, 1234567 becomes
            ' 0012D687, then 87D61200, which gives 2278953472.
            sIdentifiant = sIdentifiant16.Substring(6, 2) & sIdentifiant16.Substring(4, 2) & sIdentifiant16.Substring(2, 2) & sIdentifiant16.Substring(0, 2)       'Inversion des octets
            sIdentifiant = Conversion.Convert.Base16To10(sIdentifiant)      'Hexa vers base 10
          Catch ex As Exception
            sIdentifiant = ""
          End Try

          ' Concaténation
          sFichierCible &=
        drSource.Item("Nom agent") & ";" &
        drSource.Item("Prénom agent") & ";" &
        drSource.Item("Matricule agent") & ";" &
        drSource.Item("Date de naissance") & ";" &
        LIBELLE_DIVISION_QUALITE & ";" &
        LIBELLE_DIVISION_QUALITE & ";" &
        sIdentifiant & ";" &
        Now.ToShortDateString & ";" &
        "MIDI" & ";" &
        "1" & vbCrLf

        End If

      Next

      ' Si le fichier passé par le CHU commence à être utilisable ...
      If sFichierCible.Length > 0 Then
        IO.File.WriteAllText(sFichierImport, sEnteteFichierCible & vbCrLf & sFichierCible)
      End If

    Catch ex As Exception

      ' Afficher l'erreur
      sExceptionMessage = ex.Message

    End Try

  End Sub

  ' Étape 3 : Création ou mise à jour des fiches
  Private Sub MT3_ImporterFiches()

    Dim sFichierMappage As String
    Dim monProcess As Process

    sExceptionMessage = ""

    Try

      ' Créer le fichier de configuration de l'import
      sFichierMappage = AppDir & "\Temp\ImportMappagePriveRenFiches.xml"
      CreerFichierMappagePourImport(sFichierMappage, True)

      ' Si les 2 fichiers ont réussi à être créés ...
      If IO.File.Exists(sFichierImport) AndAlso IO.File.Exists(sFichierMappage) Then

        ' Afin de ne pas créer de conflits avec la synchro auto CHU : Supprimer toutes les cartes 2 initialement affectées à des
        ' personnes de la division CHU et étant toujours affectées à ces personnes dans le fichier source du CHU ...
        SupprimerCartes2PersonnesCHU()

        ' Lancer l'import à l'aide d'un process
        monProcess = New Process

        ' Paramétrer et lancer le process
        monProcess.StartInfo.FileName = AppDir & "\BIN\Import.exe"
        monProcess.StartInfo.Arguments = "-i Fiche -f AUTRE -fic """ & sFichierImport & """ -s ; -d """""" -e 1 -h Stagiaire -rc False -id IDENTIFIANT -c """ & sFichierMappage & """"
        monProcess.Start()

        ' Attendre la fin de l'exécution de l'import
        monProcess.WaitForExit()

        ' Si le programme s'est terminé avec une erreur
        If monProcess.ExitCode <> 0 Then
          Throw New Exception("Erreur lors de l'import du fichier pour mettre à jour les fiches des stagiaires du CIHL")
        End If

      End If

    Catch ex As Exception

      ' Afficher l'erreur
      sExceptionMessage = ex.Message

    End Try

  End Sub

  ' Étape 4 : Import des réservations quotidiennes
  Private Sub MT4_ImporterReservations()

    Dim sFichierMappage As String
    Dim monProcess As Process

    sExceptionMessage = ""

    Try

      ' Créer le fichier de configuration de l'import
      sFichierMappage = AppDir & "\Temp\ImportMappagePriveRenReservations.xml"
      CreerFichierMappagePourImport(sFichierMappage, False)

      ' Si les 2 fichiers ont réussi à être créés ...
      If IO.File.Exists(sFichierImport) AndAlso IO.File.Exists(sFichierMappage) Then

        ' Lancer l'import à l'aide d'un process
        monProcess = New Process

        ' Paramétrer et lancer le process
        monProcess.StartInfo.FileName = AppDir & "\BIN\Import.exe"
        ' BORNE_SELF is a String holding 5, converted to a number here, so -bs gets 2 ^ (5 - 1) =
        ' 16.
        monProcess.StartInfo.Arguments = "-i Reservation -f AUTRE -fic """ & sFichierImport & """ -s ; -d """""" -e 1 -h Stagiaire -bs " & CStr(2 ^ (BORNE_SELF - 1)) & " -svg false -id IDENTIFIANT -c """ & sFichierMappage & """"
        monProcess.Start()

        ' Attendre la fin de l'exécution de l'import
        monProcess.WaitForExit()

        ' Si le programme s'est terminé avec une erreur
        If monProcess.ExitCode <> 0 Then
          Throw New Exception("Erreur lors de l'import du fichier pour créer les réservations provenant du CIHL")
        End If

      End If

    Catch ex As Exception

      ' Afficher l'erreur
      sExceptionMessage = ex.Message

    End Try

  End Sub

  ' Créer le fichier de mappage pour l'appel de l'import
  Private Function CreerFichierMappagePourImport(ByVal sFichierMappage As String, ByVal bFichesAuLieuDeReservations As Boolean) As Boolean

    ' Créer le fichier de mappage pour Fiches
    If IO.File.Exists(sFichierMappage) Then
      IO.File.Delete(sFichierMappage)
    End If

    ' Alimenter le fichier de mappage comme suit !!!!!!!!
    Dim PW As New DataSet("DocumentElement")
    PW.Tables.Add("Mapping")
    PW.Tables("Mapping").Columns.Add("NameTS")
    PW.Tables("Mapping").Columns.Add("Selection")

    ' Créer un mapping ...
    AjouterMappage(PW, "Hote_Elenom", "Nom")
    AjouterMappage(PW, "Hote_Elepre", "Prenom")
    AjouterMappage(PW, "HoteInfos_Identifiant", "Identifiant")
    AjouterMappage(PW, "Hote_Naissance", "Naissance")

    ' En fonction du type d'import ...
    If bFichesAuLieuDeReservations = True Then

      ' Ajouter les mappages des fiches
      AjouterMappage(PW, "Division_Divcod", "Division")
      AjouterMappage(PW, "Regime_Lib", "Qualite")
      AjouterMappage(PW, "Hote_Carte2", "Carte2")

    Else

      ' Ajouter les mappages des réservations
      AjouterMappage(PW, "Reservation_Date", "Jour")
      AjouterMappage(PW, "Reservation_Usage", "Repas")
      AjouterMappage(PW, "Reservation_Quantite", "Quantite")

    End If

    ' Sauvegarder le fichier de mappage
    PW.WriteXml(sFichierMappage)
    Return True

  End Function

  ' Créer un nouveau mappage dans le fichier
  Private Sub AjouterMappage(ByVal dsMappage As DataSet, ByVal sNameTS As String, ByVal sSelection As String)

    Dim ligneMappage As DataRow

    ligneMappage = dsMappage.Tables("Mapping").NewRow()
    ligneMappage.Item("NameTS") = sNameTS
    ligneMappage.Item("Selection") = sSelection

    ' Ajouter la ligne au dataset
    dsMappage.Tables("Mapping").Rows.Add(ligneMappage)

  End Sub

  ' Supprimer toutes les cartes 2 initialement affectées à des personnes de la division CHU et étant toujours affectées à ces personnes dans le fichier source du CHU
  Private Sub SupprimerCartes2PersonnesCHU()

    Dim sSQL As String
    Dim Cartes2PersonnesCHU As New DataSet
    Dim bTransaction As Boolean

    Try

      ' Lister les hôtes de la division CHU ayant une carte 2 et faisant partie du fichier source du CHU ...
      VELRELIA.Global.Data.CommencerTransaction(True)
      bTransaction = True
      ' This selects every host of the CIHL division in establishment 1 with a non-blank second
      ' card. It does not filter on the rows of the import file.
      sSQL = "  SELECT Hote_Id, Hote_Carte2"
      sSQL += " FROM TSF_Hote"
      sSQL += " INNER JOIN TSF_Division ON TSF_Division.Division_Id = TSF_Hote.Division_Id"
      sSQL += " WHERE Hote_Elecom = " & CStr(Elecom.Nom)
      sSQL += "   AND TSF_Hote.Etab_Id = 1"
      sSQL += "   AND Division_DivCod = " & Conversion.Convert.ToTxtBDD(LIBELLE_DIVISION_QUALITE)
      sSQL += "   AND LENGTH(TRIM(Hote_Carte2)) > 0"
      If BDD.ExecuteSelect(sSQL, "Cartes2PersonnesCHU", Cartes2PersonnesCHU, False) = False Then
        Throw New Exception(BDD.ErrorMessage)
      End If

      ' Retirer les cartes 2 pour ces hôtes ...
      For Each ligne As DataRow In Cartes2PersonnesCHU.Tables("Cartes2PersonnesCHU").Rows

        ' Modifier la fiche
        If BDD.ExecuteUpdate("UPDATE TSF_Hote SET Hote_Carte2 = '' WHERE Hote_Id = " & ligne.Item("Hote_Id"), False) = False Then
          Throw New Exception(BDD.ErrorMessage)
        Else

          ' Créer un évènement
          Evenement.SetEvenFiche(CLng(ligne.Item("Hote_Id")), Acte.SupprimerAffectationCarteDeSelf, ligne.Item("Hote_Carte2") & " vers ")

        End If

      Next

      ' Terminer la transaction
      VELRELIA.Global.Data.FinirTransaction(True)
      bTransaction = False

    Catch ex As Exception

      ' Annuler la transaction
      If bTransaction = True Then
        ' A failing rollback is ignored so that the original error is the one rethrown.
        Try
          VELRELIA.Global.Data.AnnulerTransaction(True)
        Catch
        End Try
      End If

      ' Retourner un message d'erreur
      Throw ex

    End Try

  End Sub

#End Region

End Class
