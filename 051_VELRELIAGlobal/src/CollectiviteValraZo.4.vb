Imports System.Data.OleDb
Imports System.Xml.XPath
Imports System.Xml.Schema
Imports VELRELIA.Conversion.Convert


Partial Public Class CollectiviteValraZo
    Inherits Collectivite

#Region "Constantes"

    ''' <summary>
    ''' Each entry starts with "RNE YEAR" and has the formula year as its second comma-separated
    ''' field. These entries are read by IsEtabAvecFormuleDemandee.
    ''' </summary>
    Private Shared FORMULES_PAR_ETAB_PAR_ANNEE() As String

#End Region 'Constantes

#Region "Propriétés"

    ''' <summary>Retourne un booléen indiquant si le régime élève correspond à un régime régionalisé ou non.</summary>
    ''' <param name="Regime_Id">Identifiant du régime à tester</param>
    ''' <param name="bSeulementForfaitDPMidi">Indique ce test porte seulement sur les régimes de forfait Déjeuner du midi (Interne, Externe, Demi-Pensionnaire midi)</param>
    ''' <returns>Booléen indiquant si le régime identifié est un régime régionalisé et le bon type de restauration selon que le test porte ou non uniquement sur les régimes de forfait (True) ou non (False)</returns>
    ''' <remarks>Juillet 2019 - Environnement - FM : Régionalisation - Lien Renmemex</remarks>
    Public Shared Function IsRegimeEleveLieALaRegion(ByVal Regime_Id As Integer, Optional ByVal bSeulementForfaitDPMidi As Boolean = False) As Boolean

        Dim bIsRegimeEleveLieALaRegion As Boolean = False

        Try
            Dim DtsRegimeLie As New DataSet
            If BDD.ExecuteSelect("SELECT NbRepasParJour, Code FROM COL_IdfRegimeEleveRegime WHERE Regime_Id = " & Regime_Id, "RegimeLie", DtsRegimeLie) Then
                bIsRegimeEleveLieALaRegion = (DtsRegimeLie.Tables("RegimeLie").Rows.Count > 0)
                If bIsRegimeEleveLieALaRegion Then
                    If bSeulementForfaitDPMidi Then
                        ' Only a regime with exactly one meal per day whose Code is neither
                        ' "INT-EXTERN" nor "INTERNE" passes this filter. Every other linked regime
                        ' gives False. Only the first linked row is examined.
                        bIsRegimeEleveLieALaRegion = If(Not (DtsRegimeLie.Tables("RegimeLie").Rows(0)("NbRepasParJour") = 1) OrElse Not (DtsRegimeLie.Tables("RegimeLie").Rows(0)("Code") <> "INT-EXTERN") OrElse Not (DtsRegimeLie.Tables("RegimeLie").Rows(0)("Code") <> "INTERNE"), False, True)
                    End If
                End If
            Else
                Throw New Exception(BDD.ErrorMessage)
            End If
        Catch exExcept As Exception
            MessageBox.Show(exExcept.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return bIsRegimeEleveLieALaRegion

    End Function 'IsRegimeEleveLieALaRegion

    ''' <summary>Retourne une valeur indiquant si une synchro est requise en fonction du dernier report de synchro réussie.</summary>
    ''' <returns>Booléen : True s'il faut lancer une synchro, False sinon</returns>
    ''' <remarks>Juillet 2019 - Environnement - FI : Régionalisation - Synchro</remarks>
    Public Shared Function IsSynchroRegionRequise() As Boolean

        Dim dtDernierLMMJVSD As Date = DateTime.DateTime.GetDernierLMMJVSD(Now, DayOfWeek.Saturday)
        Dim dtDerniereSynchroReussie As Date = Evenement.GetLastEventSynchroReussie(Acte.Synchro_ValraZo)

        ' Date.MinValue is treated as "no successful synchro recorded", which always makes a
        ' synchro due.
        If dtDerniereSynchroReussie <> Date.MinValue Then
            ' Only the date parts are compared. A success logged on the reference day itself
            ' counts as up to date, so for a reference day D, a success on D at 08:00 means no
            ' synchro is needed.
            If (dtDerniereSynchroReussie.Date >= dtDernierLMMJVSD.Date) Then
                Return False
            Else
                Return True
            End If
        Else
            Return True
        End If

    End Function 'IsSynchroRegionRequise

    ''' <summary>Indique si un tarif de repas est utlisé ou non</summary>
    ''' <param name="Tarif_Id">Identifiant du tarif</param>
    ''' <returns>True ou False</returns>
    ''' <remarks>Fev. 2006</remarks>
    Public Shared Function IsTarifUtilise(ByVal Tarif_Id As Integer) As Boolean

        Dim dtsTarif As New DataSet
        Dim szRequete As String

        szRequete = "  SELECT Tarif_Id "
        szRequete &= " FROM COL_IdfBaremeTarif "
        szRequete &= " WHERE Tarif_Id = " & Tarif_Id
        ' UNION merges the ids of both tables. A single row from either table means the tarif is
        ' in use.
        szRequete &= " UNION "
        szRequete &= " SELECT Tarif_Id "
        szRequete &= " FROM COL_IdfConfig "
        szRequete &= " WHERE Tarif_Id = " & Tarif_Id

        If Not BDD.ExecuteSelect(szRequete, "ConfigValraZo", dtsTarif) Then
            ' On a failed query, the result is whatever Data.GererRetourErreur returns, converted
            ' to Boolean.
            Return CBool(Data.GererRetourErreur(BDD.ErrorMessage, True, False))
        Else
            Return (dtsTarif.Tables("ConfigValraZo").Rows.Count > 0)
        End If

    End Function 'IsTarifUtilise

    ''' <summary>Retourne la liste des qualités de régimes eleves</summary>
    ''' <param name="bInclureNull">True pour inclure la qualité Null, False sinon</param>
    ''' <returns>Infragistics.Win.ValueList</returns>
    ''' <remarks>Décembre 2019 - FI:Régionalisation</remarks>
    Public Shared Function ListeRegimeEleve(ByVal bInclureNull As Boolean) As Infragistics.Win.ValueList

        Dim szRequete As String = ""
        Dim ltListeValeurs As New Infragistics.Win.ValueList

        Cursor.Current = Cursors.WaitCursor

        ' Liste des qualités de régimes eleves non supprimées
        If bInclureNull Then
            szRequete = "  SELECT Null as Code, '' as Libelle "
            szRequete &= " UNION "
        End If
        szRequete &= " SELECT Code, Libelle"
        szRequete &= " FROM COL_IdfRegimeEleve"
        szRequete &= " ORDER BY Code"

        ltListeValeurs = Controls.RempliValueList(szRequete, "Code", "Libelle")

        Cursor.Current = Cursors.Default
        Return ltListeValeurs

    End Function 'ListeRegimeEleve

#End Region 'Propriétés

#Region "Méthodes Publiques"

    ''' <summary>Lance toutes les procédures de propagation des informations de la Région IDF (Renmemex).</summary>
    ''' <param name="iAnnee">Année.</param>
    ''' <param name="sError">Message d'erreur éventuel.</param>
    ''' <param name="bAfficherMessage">Indique s'il faut afficher un message (True) ou non (False).</param> 
    ''' <param name="bForcerPropagation">Indique s'il faut obligatoirement propager les informations des données configurées dans le LE (True) ou non (False).</param> 
    ''' <param name="bGererTransaction">Indique s'il faut gérer la transaction (True) ou non (False).</param> 
    ''' <returns>Booléen</returns>
    ''' <remarks>Juillet 2019 - Environnement - (FI)Synchro régionalisé</remarks>
    Public Shared Function PropagerInfos(ByVal iAnnee As Integer, ByRef sError As String, ByVal bAfficherMessage As Boolean, ByVal bForcerPropagation As Boolean, ByVal bGererTransaction As Boolean) As Boolean

        Dim bResultat As Boolean = False
        'Si la transaction a commencé (utile pour la gestion des erreurs dans le Catch)
        Dim bTransEnCours As Boolean = False

        Try
            'Vérifie que l'utilisateur a tous les droits établissements, sinon ça n'a pas de sens car les informations sont propagées sur tous les établissement concercenés
            If Not Autorisation.HasAccessAllEtab Then
                Throw New Exception("Les informations étant communes à tous les établissements, seul un utilisateur autorisé à tous les afficher peut lancer cette propagation." & vbCrLf & vbCrLf & "Vos droits d'utilisateur ne vous permettent pas d'exécuter cette action.")
            End If

            If bGererTransaction Then
                'Commence la transaction
                Data.CommencerTransaction(True)
                bTransEnCours = True
            End If

            Dim szListeEtabsRenmemex As String = Collectivite.GetListeEtabConcernes(CollectiviteSpecificite.ValraZo)

            ' An empty list throws inside the first transaction. That transaction is then rolled
            ' back, and ModifierBaremes is not reached.
            If szListeEtabsRenmemex.Trim.Length = 0 Then
                Throw New Exception("Aucun établissement n'est configuré en lien avec la Région Ile de France.")
            End If

            ''''''''''''''''''''''''''''''''''''''''''''''''
            ''' Mise à jour des tranches de barèmes
            ''' On met à jour les tranches de barèmes si nécessaire avant les modifications de montants des aides self selon les tranches
            ''''''''''''''''''''''''''''''''''''''''''''''''
            Dim bModificationBaremes As Boolean = False
            Dim bNouvellesTranches As Boolean = False
            ModifierBaremes(iAnnee, bModificationBaremes, bNouvellesTranches)

            ' This commit comes before the new-tranches check on purpose: the barème changes from
            ' ModifierBaremes stay saved even when the next line stops the propagation. Between
            ' this commit and the next CommencerTransaction, bTransEnCours is False, so the Catch
            ' rolls nothing back.
            If bGererTransaction Then
                'Termine la transaction
                Data.FinirTransaction(True)
                bTransEnCours = False
            End If

            ' New tranches stop the run until a Self tarif is configured for them. Rates and aids
            ' are not spread with a tranche that has no tarif. When bGererTransaction is False,
            ' this exception is raised inside the caller's transaction.
            If bNouvellesTranches Then
                Throw New Exception("De nouvelles tranches de barèmes ont été ajoutées. Veuillez configurer le tarif Self correspondant.")
            End If

            If bGererTransaction Then
                'Nouvelle transaction
                Data.CommencerTransaction(True)
                bTransEnCours = True
            End If

            ''''''''''''''''''''''''''''''''''''''''''''''''
            ''' Avant propagation des tarifs, on recherche si les informations régionales du LE sont vides et dans ce cas on les récupère à son partir du ou des attributaires
            ''''''''''''''''''''''''''''''''''''''''''''''''
            VerifierInformationsRegion(iAnnee)

            ''''''''''''''''''''''''''''''''''''''''''''''''
            ' Vérifie d'abord s'il y'a eu des changements pour n'effectuer les propagations automatiques que dans les cas nécessaires
            ''''''''''''''''''''''''''''''''''''''''''''''''
            Dim bMAJInfosTaxeTSEtMontantTarifsSelf As Boolean = False
            Dim bMAJInfosAidesTSEtMontantAidesSelf As Boolean = False
            Dim bMAJInfosTaxeTSEtMontantForfaitsELRETRA As Boolean = False
            Dim bMAJInfosAidesTSEtMontantAidesVariablesELRETRA As Boolean = False

            ModifierMontantsTarifsSelf(iAnnee, bMAJInfosTaxeTSEtMontantTarifsSelf)
            ModifierMontantsAidesSelf(iAnnee, bMAJInfosAidesTSEtMontantAidesSelf)
            ModifierMontantsForfaitsELRETRA(iAnnee, szListeEtabsRenmemex, bMAJInfosTaxeTSEtMontantForfaitsELRETRA)
            ModifierMontantsAidesVariablesELRETRA(iAnnee, szListeEtabsRenmemex, bMAJInfosAidesTSEtMontantAidesVariablesELRETRA)

            'Si Propagation forcée on force la propagation des montants
            If bForcerPropagation Then
                bMAJInfosTaxeTSEtMontantTarifsSelf = True
                bMAJInfosAidesTSEtMontantAidesSelf = True
                bMAJInfosTaxeTSEtMontantForfaitsELRETRA = True
                bMAJInfosAidesTSEtMontantAidesVariablesELRETRA = True
            End If

            ''''''''''''''''''''''''''''''''''''''''''''''''
            ' Vérification des Elèves/Dossiers TS et liés à une tranche
            ''''''''''''''''''''''''''''''''''''''''''''''''
            VerifierTranchesAttribuees()

            ''''''''''''''''''''''''''''''''''''''''''''''''
            ' Vérification des informations de Tarifs Self si partage ou si nouvelles tranches de barèmes
            ''''''''''''''''''''''''''''''''''''''''''''''''
            If bModificationBaremes Or bMAJInfosTaxeTSEtMontantTarifsSelf Then
                AttribuerTarifsSelf(iAnnee, szListeEtabsRenmemex)
            End If

            ''''''''''''''''''''''''''''''''''''''''''''''''
            ' Vérification des Aides Self (Qf) si partage ou si nouvelles tranches de barèmes
            ''''''''''''''''''''''''''''''''''''''''''''''''
            If bModificationBaremes Or bMAJInfosAidesTSEtMontantAidesSelf Then
                AttribuerAidesSelf(iAnnee, szListeEtabsRenmemex)
            End If

            ''''''''''''''''''''''''''''''''''''''''''''''''
            ' Mise à jour du Facteur Qf, du montant HT et du montant TTC des Forfaits ELRETRA en cas de changements dans le LE IDF ou si partage
            ''''''''''''''''''''''''''''''''''''''''''''''''
            If Not bModificationBaremes Then
                If bMAJInfosTaxeTSEtMontantForfaitsELRETRA _
                   OrElse bMAJInfosAidesTSEtMontantAidesVariablesELRETRA Then
                    RecalculerTrimestresELRETRA(iAnnee, szListeEtabsRenmemex)
                End If
            Else
                'Les montants ont été possiblement changés, donc il faut mettre à jour les Forfaits ELRETRA même s'ils n'ont pas été changés dans le LE IDF, dans ce cas Facteur Qf et montants HT/TTC aussi doivent être changés.
                RecalculerTrimestresELRETRA(iAnnee, szListeEtabsRenmemex)
            End If

            If bGererTransaction Then
                'Termine la transaction
                Data.FinirTransaction(True)
                bTransEnCours = False
            End If

            bResultat = True

        Catch ex As Exception
            sError = "Erreur lors de la propagation des informations de la Région Ile de France (RENMEMEX)." & vbCrLf & vbCrLf & "Détails :" & vbCrLf & ex.Message
            If bAfficherMessage Then
                MessageBox.Show(sError, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            'Annule la transaction
            If bGererTransaction AndAlso (bTransEnCours) Then
                Try
                    Data.AnnulerTransaction(True)
                Catch ex2 As Exception
                    If bAfficherMessage Then
                        MessageBox.Show(ex2.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End Try
            End If
        End Try

        Return bResultat

    End Function 'PropagerInfos

    ''' <summary>Vide les dossiers d'élèves actuels de TS des établissements RENMEMEX.</summary>
    ''' <param name="iEtabId">Identifiant de l'établissement ou -1 pour tous les établissements scolaires RENMEMEX</param>
    ''' <returns>True ou False</returns>
    ''' <remarks>Octobre 2019 - Environnement - FI:Régionalisation - Traitement RAZ des élèves</remarks>
    Public Shared Function RazDossiersValraZo(ByVal iEtabId As Integer) As Boolean

        Dim bResultat As Boolean = False
        Dim szMessage As String = ""
        Dim szMessages As String = ""
        Dim bTransEnCours As Boolean = False

        Try
            'Vérifie que l'utilisateur a tous les droits établissements
            If Not Autorisation.HasAccessAllEtab Then
                Throw New Exception("Les informations étant communes à tous les établissements, seul un utilisateur autorisé à tous les afficher peut lancer cette propagation." & vbCrLf & vbCrLf & "Vos droits d'utilisateur ne vous permettent pas d'exécuter cette action.")
            End If

            'Récupère l'année scolaire à vider
            Dim iAnneeScoAVider As Integer = IIf(Now.Month >= Variables.ListParametre("MoisDebutAnneeSco").Parametre_Valeur, Now.Year, Now.Year - 1)

            Dim szRne As String

            'Faire un backup de la BDD
            Dim szNomOperation As String = "AvantRenmemexRAZDossiers_" & Now.ToString("yyyy-MM-dd HH_mm_ss")
            Application.DoEvents()
            ' The database copy is taken before any propagation or reset, outside every
            ' transaction. It is named after the current time down to the second.
            DataBase.SaveBDDDansTemp(szNomOperation)

            'Propager les informations avant le vidage des dossiers
            'NB : Pas de Try/Catch pour que s'il y'a un problème de propagation le LE ne propage pas et ne lance pas la RAZ des élèves
            If Not PropagerInfos(iAnneeScoAVider, szMessage, False, False, True) Then
                Throw New Exception(szMessage)
            End If

            'Commence la transaction
            Data.CommencerTransaction(True)
            bTransEnCours = True

            'Récupère les établissements à traiter
            Dim szListeRne As String = iEtabId

            ' Any value below 1, not only -1, selects every linked establishment. Otherwise the
            ' single id is used, converted to a string so it can go through the same Split loop.
            If iEtabId < 1 Then
                'Tous les établissements concernés
                szListeRne = GetListeEtabConcernes(CollectiviteSpecificite.ValraZo)
            End If
            If (szListeRne.Trim.Length = 0) Then
                Throw New Exception("Aucun établissement n'est configuré en lien avec la Région Ile de France.")
            End If

            ' Année pour vérifier l'inscription
            Dim szAnneeScoVerifInscription As String = iAnneeScoAVider & "/" & (iAnneeScoAVider + 1)

            ' Vide les dossiers des élèves des établissements RENMEMEX
            For Each szRne In szListeRne.Split(",")

                Dim iEtabKey As Integer = CType(szRne, Integer)
                Dim dtsDossiers As DataSet
                Dim drDossier As DataRow
                Dim iNbDossiersVides As Integer

                ' En cours
                If szMessages.Length > 0 Then
                    szMessages &= vbCrLf & vbCrLf
                End If
                szMessages &= Variables.ListEtabConfig.Item(iEtabKey).Etab_Nom & " : "

                iNbDossiersVides = 0

                ' The first argument of -1 disables both inscription filters in
                ' GetDossiersElevesASupprimer. Every active record of the establishment with a
                ' justification type is emptied, registered or not.
                dtsDossiers = GetDossiersElevesASupprimer(-1, iEtabKey, iAnneeScoAVider, szMessage)
                If (dtsDossiers Is Nothing) Then
                    Throw New Exception(szMessage)
                Else
                    For Each drDossier In dtsDossiers.Tables(0).Rows

                        'Vide le dossier actuel
                        If (Not AppliquerInscriptionVide(CType(drDossier("Hote_Id"), Integer), szAnneeScoVerifInscription)) Then
                            Throw New Exception(szMessage)
                        Else
                            'Incrémente le nombre de dossiers vidés
                            iNbDossiersVides += 1
                        End If
                    Next 'drDossier
                End If

                szMessages = szMessages & iNbDossiersVides & " dossiers d'élèves '" & szAnneeScoVerifInscription & "' vidés avec succès."

            Next 'szRne

            'Propage les informations de tarifs et montants
            If (Not PropagerInfos(iAnneeScoAVider, szMessage, False, True, False)) Then
                Throw New Exception(szMessage)
            End If

            'Finit la transaction
            Data.FinirTransaction(True)
            bTransEnCours = False

            bResultat = True

        Catch ex As Exception
            ' The per-establishment counts already written to szMessages stay in the report,
            ' followed by the error text, even though the transaction is rolled back.
            szMessages &= ex.Message
            'Annule la transaction
            If bTransEnCours Then
                Try
                    Data.AnnulerTransaction(True)
                Catch
                    'Rien
                End Try
            End If
        End Try

        'Evènement
        Try
            Evenement.SetEvenSynchro(Acte.Synchro_ValraZo_RazTranche, bResultat, szMessages, Now)
        Catch
            'Pas grave
        End Try

        'Affiche le résultat et les éventuelles erreurs
        MessageBox.Show(szMessages, Application.ProductName, MessageBoxButtons.OK, IIf(bResultat, MessageBoxIcon.Information, MessageBoxIcon.Error))

        Return bResultat

    End Function 'RazDossiersValraZo

    ''' <summary>Cette procédure sert à affecter le tarif Self à un hote.</summary>
    ''' <param name="Hote_Id">Identifiant de l'hote</param>
    ''' <remarks>14/11/2018</remarks>
    Public Shared Sub AttribuerTarifSelf(ByVal Hote_Id As Integer)

        Dim dtsRes As New DataSet

        ' COALESCE turns a missing barème tarif or a missing current tarif into -1. A -1 target
        ' then falls back to the configured default tarif.
        Dim szRequete As String = "  SELECT COALESCE(COL_IdfBaremeTarif.Tarif_Id, -1) AS NewTarif, COALESCE(TarifEleve.Tarif_Id, -1) AS OldTarif "
        szRequete &= " FROM COL_IdfRegimeEleveRegime "
        szRequete &= "   INNER JOIN TSF_Hote ON TSF_Hote.Regime_Id = COL_IdfRegimeEleveRegime.Regime_Id "
        szRequete &= "   INNER JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id "
        szRequete &= "   LEFT JOIN TSC_Bareme ON TSC_Bareme.Bareme_Id = TSF_HoteInfos.Bareme_Id "
        szRequete &= "   LEFT JOIN COL_IdfBaremeTarif ON TSC_Bareme.Bareme_Id = COL_IdfBaremeTarif.Bareme_Id "
        szRequete &= "   LEFT JOIN (SELECT Tarif_Id, Hote_Id FROM TSC_HoteTarif INNER JOIN TSC_Tarif USING (Tarif_Id) WHERE TSC_Tarif.Appli_Id = " & 1 & ") AS TarifEleve ON TSF_Hote.Hote_Id = TarifEleve.Hote_Id "
        szRequete &= " WHERE TSF_Hote.Hote_Id = " & Hote_Id
        szRequete &= "   AND TSF_Hote.Hote_Mode IN (" & SelfDB.HoteMode.Eleve_Present & ", " & SelfDB.HoteMode.Bof & ") "
        szRequete &= "   AND TSF_Hote.Hote_Elecom IN (" & SelfDB.HoteElecom.GerèARP & ", " & SelfDB.HoteElecom.Gère_Elecom & ") "
        ' This method has no Try. Query and update failures are thrown to the caller, so they can
        ' abort its transaction.
        If Not BDD.ExecuteSelect(szRequete, "Hote", dtsRes, False) Then
            Throw New Exception(BDD.ErrorMessage)
        Else
            ' No row means the host is not in a linked regime or fails the mode or Elecom filter,
            ' and its tarif is left as is. When the joins return several rows, only the first is
            ' used.
            If (dtsRes.Tables("Hote").Rows.Count <> 0) Then
                Dim iTarifCible As Integer = CType(dtsRes.Tables("Hote").Rows(0)("NewTarif"), Integer)
                If iTarifCible = -1 Then
                    iTarifCible = GetConfigTarif()
                End If
                'Si le nouveau tarif est differrent, on affecte ce dernier en tant que tarif Self
                If (iTarifCible <> dtsRes.Tables("Hote").Rows(0)("OldTarif")) Then
                    If Not Hote.ModifierTarifSelf(Hote_Id, iTarifCible, False) Then
                        Throw New Exception(BDD.ErrorMessage)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Applique l'inscription d'un élève au niveau du dossier actuel.
    ''' </summary>
    ''' <param name="drInscription">Ligne de la table d'inscriptions provenant de TS_HoteInscription.</param>
    ''' <param name="bModifierDivision">Indique s'il faut modifier la division dans le dossier actuel ou non.</param>
    ''' <param name="bModifierQualite">Indique s'il faut modifier la qualité de régime dans le dossier actuel ou non.</param>
    ''' <param name="dtQualite">Table contenant les différentes qualités.</param>
    ''' <param name="sAnneeSco">Année scolaire</param>
    ''' <returns>Booléen</returns>
    ''' <remarks>Mars 2020 - Environnement - FI:Régionalisation - Traitement Inscription élève</remarks>
    Private Shared Function AppliquerInscription(ByVal drInscription As DataRow, ByVal bModifierDivision As Boolean, ByVal bModifierQualite As Boolean, ByVal dtQualite As DataTable, ByVal sAnneeSco As String) As Boolean

        Dim bResultat As Boolean = False

        Try

            Dim szDivision As String
            Dim iRegime As Integer
            Dim iHote_Id As Integer = CType(drInscription("Hote_Id"), Integer)
            Dim InfosFoyerCourantes As Bareme.InfosFoyer = Bareme.GetInfosFoyerTS(iHote_Id)
            Dim InfosFoyer As Bareme.InfosFoyer

            ' Infos Foyer de l'inscription pour modifier l'infos foyers des créances et glisser l'aide passée si besoin
            InfosFoyer = New Bareme.InfosFoyer
            InfosFoyer.iRevenuFiscal = -1
            InfosFoyer.iNbEnfantsCharge = -1
            InfosFoyer.bInfosFoyerForcees = False
            InfosFoyer.sTypeJustQf = ""
            InfosFoyer.sNomUtilisateur = ""
            InfosFoyer.sPrenomUtilisateur = ""
            InfosFoyer.sStatut = ""
            InfosFoyer.iBaremeId = -1

            szDivision = SiDbNull(drInscription("Inscription_Division"), RetourDbNull.ChaineVide)
            iRegime = SiDbNull(drInscription("Inscription_Regime"), RetourDbNull.ZeroNumerique)
            If Not IsDBNull(drInscription("HoteInscription_Nb_Enfants_Charge")) Then
                InfosFoyer.iNbEnfantsCharge = drInscription("HoteInscription_Nb_Enfants_Charge")
            End If
            If Not IsDBNull(drInscription("HoteInscription_Revenu_Fiscal")) Then
                InfosFoyer.iRevenuFiscal = drInscription("HoteInscription_Revenu_Fiscal")
            End If
            InfosFoyer.bInfosFoyerForcees = SiDbNull(drInscription("HoteInscription_Infos_Foyer_Forcees"), RetourDbNull.FalseBooleen)

            Dim szBareme As String = ""
            Dim iBaremeNumero As Integer = 0
            Dim iBaremeSousIndice As Integer = 0

            InfosFoyer.iBaremeId = GetBaremeIdFromBaremeLibOuEquivalent(drInscription("HoteInscription_TrancheTarif"), szBareme, iBaremeNumero, iBaremeSousIndice)
            ' The tranche is resolved before any write. An unknown tranche therefore throws while
            ' the division, regime and claims are still unchanged.
            If (InfosFoyer.iBaremeId < 1) Then
                Throw New Exception("Erreur lors de la recherche de l'identifiant de la tranche '" & drInscription("HoteInscription_TrancheTarif") & "'.")
            End If

            InfosFoyer.sTypeJustQf = SiDbNull(drInscription("HoteInscription_TypeJustQf"), RetourDbNull.ChaineVide)
            InfosFoyer.sStatut = SiDbNull(drInscription("HoteInscription_Statut"), RetourDbNull.ChaineVide)
            InfosFoyer.sNomUtilisateur = SiDbNull(drInscription("HoteInscription_Nom_Utilisateur"), RetourDbNull.ChaineVide)
            InfosFoyer.sPrenomUtilisateur = SiDbNull(drInscription("HoteInscription_Prenom_Utilisateur"), RetourDbNull.ChaineVide)

            If (szDivision.Length > 0) Then
                If (bModifierDivision) Then
                    ' Appliquer l'inscription au niveau du dossier actuel
                    Hote.ModifierDivision(iHote_Id, szDivision, True)
                End If
            End If
            ' The regime is written even when the inscription has none. A Null Inscription_Regime
            ' becomes 0.
            If (bModifierQualite) Then
                Hote.ModifierRegime(iHote_Id, iRegime, dtQualite, True)
            End If

            ' Appliquer l'inscription au niveau des créances et retirer l'aide passée si la tranche a changé
            Bareme.ModifierInfosFoyerTSEtCorrigerDroitsAuxAidesSelfABareme(iHote_Id, InfosFoyer)

            Dim szCreancesACorriger As String = ELRETRA.GetCreancesSuivantesDansAnneeScolaire(iHote_Id, -1, True)

            If (szCreancesACorriger IsNot Nothing) Then
                If (szCreancesACorriger.Trim.Length > 0) Then

                    Dim iDRCID As Integer

                    ' The claim list is comma-separated ids. A non-numeric entry makes
                    ' Integer.Parse throw after earlier claims were already updated, and the Catch
                    ' turns that into a False return.
                    For Each szCreance As String In szCreancesACorriger.Split(CType(",", Char))

                        iDRCID = Integer.Parse(szCreance.Trim)

                        If (bModifierDivision) Then
                            ' Division
                            ELRETRA.ModifierDivisionCreance(szDivision, iDRCID, True)
                        End If

                        ELRETRA.PropagerInfosFoyerVersCreance(InfosFoyer, iDRCID)
                    Next

                End If
            End If

            Evenement.SetEvenFiche(iHote_Id, Acte.Synchro_ValraZo_AppliquerInscription, "Inscription '" & sAnneeSco & "' appliquée avec succès.")

            bResultat = True

        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return bResultat

    End Function 'AppliquerInscription

    ''' <summary>
    ''' Applique une inscription vide pour supprimer l'inscription existante d'un élève au niveau du dossier actuel.
    ''' </summary>
    ''' <param name="Hote_Id">Necessaire pour la suppression de l'inscription dans le dossier actuel.</param>
    ''' <param name="sAnneeSco">Année scolaire</param>
    ''' <returns>Booléen</returns>
    ''' <remarks>Octobre 2019 - Environnement - FI:Régionalisation - Traitement RAZ des élèves</remarks>
    Private Shared Function AppliquerInscriptionVide(ByVal Hote_Id As Integer, ByVal sAnneeSco As String) As Boolean

        Dim bResultat As Boolean = False

        Try

            Dim InfosFoyerCourantes As Bareme.InfosFoyer = Bareme.GetInfosFoyerTS(Hote_Id)
            Dim InfosFoyer As Bareme.InfosFoyer

            ' Every household field is reset to "not provided" and pushed to the record and to
            ' each later claim in the school year. This is what empties the current inscription.
            InfosFoyer = New Bareme.InfosFoyer
            InfosFoyer.iRevenuFiscal = -1
            InfosFoyer.iNbEnfantsCharge = -1
            InfosFoyer.bInfosFoyerForcees = False
            InfosFoyer.sTypeJustQf = ""
            InfosFoyer.sNomUtilisateur = ""
            InfosFoyer.sPrenomUtilisateur = ""
            InfosFoyer.sStatut = ""
            InfosFoyer.iBaremeId = -1

            Bareme.ModifierInfosFoyerTSEtCorrigerDroitsAuxAidesSelfABareme(Hote_Id, InfosFoyer)

            Dim szCreancesACorriger As String = ELRETRA.GetCreancesSuivantesDansAnneeScolaire(Hote_Id, -1, True)

            If (szCreancesACorriger IsNot Nothing) Then
                If (szCreancesACorriger.Trim.Length > 0) Then

                    Dim iDRCID As Integer

                    For Each szCreance As String In szCreancesACorriger.Split(CType(",", Char))

                        iDRCID = Integer.Parse(szCreance.Trim)

                        ELRETRA.PropagerInfosFoyerVersCreance(InfosFoyer, iDRCID)
                    Next

                End If
            End If

            Evenement.SetEvenFiche(Hote_Id, Acte.Synchro_ValraZo_AppliquerInscription, "Inscription '" & sAnneeSco & "' non renseigné donc dossier actuel supprimé.")

            bResultat = True

        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return bResultat

    End Function 'AppliquerInscriptionVide

    ''' <summary>Retourne les dossiers d'élèves qui n'ont aucune inscription valide pour la prochaine année scolaire.</summary>
    ''' <param name="iAnneeScoId">Identifiant de l'année scolaire d'inscription, ou -1 s'il faut ignorer les inscriptions.</param>
    ''' <param name="Etab_Id">Identifiant de l'établissement dont les élèves inscrits doivent être lus.</param>
    ''' <param name="iAnnee2">Année de l'année scolaire traitée.</param>
    ''' <param name="sError">Message d'erreur en cas d'échec.</param>
    ''' <returns>Jeu de résultats ou <c>Nothing</c> en cas d'erreur.</returns>
    Private Shared Function GetDossiersElevesASupprimer(ByVal iAnneeScoId As Integer, ByVal Etab_Id As Integer, _
                                                        ByVal iAnnee2 As Integer, _
                                                        ByRef sError As String) As DataSet

        Dim dtsRes As DataSet = New DataSet("DossiersElevesASupprimer")

        Try
            ' Sélection
            ' Etablissement
            Dim szRequete As String = "  SELECT TSF_Hote.Hote_Id "
            szRequete &= " FROM TSF_HoteInfos "
            szRequete &= "   INNER JOIN TSF_Hote ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id "
            szRequete &= "   INNER JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
            ' Type de justificatif Qf renseigné
            szRequete &= " WHERE (HoteInfos_TypeJustQf IS NOT NULL AND LENGTH(HoteInfos_TypeJustQf) > 0) "
            ' Exclure les divisions sortantes
            szRequete &= "   AND TSF_Division.Division_Sortante = False "
            ' Exclure les dossiers supprimés
            szRequete &= "   AND Hote_Supprime = False "
            ' Etablissement
            szRequete &= "   AND TSF_Hote.Etab_Id = " & Etab_Id
            ' Type pour la vue du LES
            szRequete &= "   AND Hote_Elecom IN (" & CType(SelfDB.HoteElecom.GerèARP, Integer) & "," & CType(SelfDB.HoteElecom.Gère_Elecom, Integer) & ")"
            ' When iAnneeScoId is -1, both exclusions below are skipped. Only the establishment,
            ' division, deletion, justification and Elecom filters then apply.
            If (iAnneeScoId > -1) Then
                ' Ne traiter que les élèves non inscrit pour la prochaine année scolaire
                szRequete &= "   AND TSF_Hote.Hote_Id NOT IN ("
                szRequete &= "            SELECT HI.Hote_Id"
                szRequete &= "            FROM TSF_HoteInscription HI "
                szRequete &= "              INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = HI.Hote_Id "
                szRequete &= "            WHERE Etab_Id = " & Etab_Id
                szRequete &= "              AND AnneeSco_Id = " & iAnneeScoId
                szRequete &= "            )"

                ' Ne pas traiter les élèves dont l'inscription a déjà été appliquée depuis le 1er août
                szRequete &= "   AND TSF_Hote.Hote_Id NOT IN ("
                szRequete &= "            SELECT DISTINCT TSF_EventFiche.Hote_Id"
                szRequete &= "            FROM TSF_EventFiche "
                szRequete &= "              INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = TSF_EventFiche.Hote_Id "
                szRequete &= "              INNER JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id "
                szRequete &= "              INNER JOIN TSC_Bareme ON TSC_Bareme.Bareme_Id = TSF_HoteInfos.Bareme_Id "
                szRequete &= "            WHERE EventFiche_Date_Heure::date >= " & Conversion.Convert.ToDateBDD(CStr(New Date(Now.Year, 8, 1)))
                szRequete &= "              AND EventFiche_Acte = " & CType(Acte.Synchro_ValraZo_AppliquerInscription, Integer)
                szRequete &= "              AND TSF_Hote.Etab_Id = " & Etab_Id
                szRequete &= "            )"
            End If

            ' On any error the method returns Nothing and fills sError, so callers must test for
            ' Nothing before reading Tables(0).
            If Not BDD.ExecuteSelect(szRequete, "DossiersElevesASupprimer", dtsRes, False) Then
                Throw New Exception(BDD.ErrorMessage)
            End If
        Catch ex As Exception
            dtsRes = Nothing
            sError = "Erreur lors de la préparation des dossier élèves à supprimer." & vbCrLf & vbCrLf & "Détails :" & vbCrLf & ex.Message
            MessageBox.Show(sError, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return dtsRes

    End Function 'GetDossiersElevesASupprimer

    ''' <summary>Retourne un booléen indiquant si l'établissement a déjà une formule demandée pour une année.</summary>
    ''' <param name="sRne">RNE de l'établissement</param>
    ''' <param name="iAnneeActuelle">Année de formule demandée</param>
    ''' <returns>Booléen</returns>
    ''' <remarks>Décembre 2019 - Environnement - FI:Régionalisation - Paramétrage, Formule</remarks>
    Private Shared Function IsEtabAvecFormuleDemandee(ByVal sRne As String, ByVal iAnneeActuelle As Integer, ByVal iAnneeFormuleAUtiliser As Integer) As Boolean

        Try
            If (sRne Is Nothing) Then
                Return False
            End If
            sRne = sRne.Trim.ToUpper
            ' Each entry must start with the upper-case RNE, a space and the year. The second
            ' comma-separated field is the formula year. The first matching entry decides the
            ' result.
            For Each szFormule As String In FORMULES_PAR_ETAB_PAR_ANNEE
                If (szFormule.StartsWith(sRne & " " & iAnneeActuelle)) Then
                    Dim iAnneeFormuleActuelle As Integer = CType(szFormule.Split(CType(",", Char))(1), Integer)
                    Return (iAnneeFormuleActuelle = iAnneeFormuleAUtiliser)
                End If
            Next
        Catch ex As Exception
        End Try

        Return False

    End Function 'IsEtabAvecFormuleDemandee

    ''' <summary>
    ''' Active automatiquement le module Aide de TS si on met en place un tarif dans le LE Repas (donc il faut que le LE Tarif soit féraciser)
    ''' </summary>
    ''' <remarks>Novembre 2018</remarks>
    Private Shared Sub AutoActiverModuleAides()

        Dim szRequete As String

        szRequete = " UPDATE TSF_Appli SET Appli_Azip = " & Conversion.Convert.ToTxtBDD("LUVKC") & ","
        szRequete &= " Appli_Nb_Bornes_Used = 0"
        szRequete &= " WHERE Appli_Id = " & 4

        ' A failed update throws before the reload, so the global data is reloaded only after the
        ' row was written.
        If Not BDD.ExecuteUpdate(szRequete, False) Then
            Throw New Exception(BDD.ErrorMessage)
        End If

        ' Evenement non nécessaire

        ' Recharger la clé
        GlobalInit.InitGlobalData("TS", True)

    End Sub 'AutoActiverModuleAides

#End Region 'Méthodes Publiques

End Class
