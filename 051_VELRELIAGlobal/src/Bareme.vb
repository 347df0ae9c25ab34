Imports Infragistics.Win.UltraWinGrid
Imports VELRELIA.Conversion
Imports VELRELIA.Erreur

Partial Public Class Bareme
#Region "Structures"
    ''' <summary>
    ''' Values read by GetInfosFoyerTS and written by
    ''' ModifierInfosFoyerTSEtCorrigerDroitsAuxAidesSelfABareme. Integers at -1 and empty
    ''' strings stand for unset columns.
    ''' </summary>
    Public Structure InfosFoyer
        Public iRevenuFiscal As Integer 'Revenu Fiscal
        Public iNbEnfantsCharge As Integer 'Nb Enfants Charge
        Public bInfosFoyerForcees As Boolean 'le foyer a-t-il été forcé au niveau de ses droits aux aides aux burex?
        Public sTypeJustQf As String 'justification du code QF
        Public sNomUtilisateur As String 'nom de la personne derrière le code QF
        Public sPrenomUtilisateur As String 'prénom de la personne derrière le code QF
        Public sStatut As String 'statut du demandeur
        Public iBaremeId As Integer 'id du barème
    End Structure
#End Region

#Region "Insertion d'un barème"
    ''' <summary>
    ''' Insert un nouveau barème dans la table TSC_Bareme. 
    ''' </summary>
    ''' <param name="Bareme_Lib">Libellé du barème</param>
    ''' <param name="Plafond1Enfant">Plafond pour 1 enfant</param>
    ''' <param name="Plafond2Enfants">Plafond pour 2 enfants</param>
    ''' <param name="Plafond3Enfants">Plafond pour 3 enfants</param>
    ''' <param name="Plafond4Enfants">Plafond pour 4 enfants</param>
    ''' <param name="Plafond5Enfants">Plafond pour 5 enfants</param>
    ''' <param name="PlafondEnfantSupplementaire">Plafond pour un enfant supplémentaire (au dela de 5 enfants)</param>
    ''' <param name="bThrowExceptionAuLieuDeMessageBox">
    ''' TRUE: on lance une exception en cas d'erreur
    ''' FALSE: on affiche une message d'erreur en cas d'erreur
    ''' </param>
    ''' <returns> l'Id du barème si OK, -1 si erreur</returns>
    Public Shared Function InsererBareme(ByVal Bareme_Lib As String, _
                                         ByVal Plafond1Enfant As Integer, _
                                         ByVal Plafond2Enfants As Integer, _
                                         ByVal Plafond3Enfants As Integer, _
                                         ByVal Plafond4Enfants As Integer, _
                                         ByVal Plafond5Enfants As Integer, _
                                         ByVal PlafondEnfantSupplementaire As Integer, _
                                         Optional ByVal bThrowExceptionAuLieuDeMessageBox As Boolean = True) As Integer

        Dim Bareme_Id As Integer = -1
        Dim req As String = ""

        ' The id is reserved before the INSERT. -1 means the reservation failed and nothing is
        ' written.
        Bareme_Id = GetNextIdTable("TSC_Bareme", bThrowExceptionAuLieuDeMessageBox)
        If Bareme_Id = -1 Then Return -1

        req = " INSERT INTO TSC_Bareme ("
        req += "  Bareme_Id, "
        req += "  Bareme_Lib, "
        req += "  Bareme_Plafond_1_Enfant, "
        req += "  Bareme_Plafond_2_Enfants, "
        req += "  Bareme_Plafond_3_Enfants, "
        req += "  Bareme_Plafond_4_Enfants, "
        req += "  Bareme_Plafond_5_Enfants, "
        req += "  Bareme_Plafond_Enfant_Supplementaire "
        req += " ) VALUES ("
        req += Bareme_Id & ", "
        req += ToTxtBDD(Bareme_Lib) & ", "
        req += Plafond1Enfant & ","
        req += Plafond2Enfants & ","
        req += Plafond3Enfants & ","
        req += Plafond4Enfants & ","
        req += Plafond5Enfants & ","
        req += PlafondEnfantSupplementaire & ")"

        If BDD.ExecuteInsert(req, False) = False Then
            ' -1 is the value handed to the error handler for the non-throwing case, matching
            ' the documented error return.
            Return GererRetourErreur(BDD.ErrorMessage, -1, bThrowExceptionAuLieuDeMessageBox)
        End If
        Return Bareme_Id
    End Function
#End Region

#Region "Modification d'un barème"
    ''' <summary>
    ''' Modifie un barème existant de la table TSC_Bareme
    ''' </summary>
    ''' <param name="Bareme_Id">id du barème à modifier</param>
    ''' <param name="Bareme_Lib">Libellé du barème</param>
    ''' <param name="Plafond1Enfant">Plafond pour 1 enfant</param>
    ''' <param name="Plafond2Enfants">Plafond pour 2 enfants</param>
    ''' <param name="Plafond3Enfants">Plafond pour 3 enfants</param>
    ''' <param name="Plafond4Enfants">Plafond pour 4 enfants</param>
    ''' <param name="Plafond5Enfants">Plafond pour 5 enfants</param>
    ''' <param name="PlafondEnfantSupplementaire">Plafond pour un enfant supplémentaire (au dela de 5 enfants)</param>
    ''' <param name="bThrowExceptionAuLieuDeMessageBox">
    ''' TRUE: on lance une exception en cas d'erreur
    ''' FALSE: on affiche une message d'erreur en cas d'erreur
    ''' </param>
    ''' <returns>True si OK, False en cas d'erreur</returns>
    Public Shared Function ModifierBareme(ByVal Bareme_Id As Integer, _
                                          ByVal Bareme_Lib As String, _
                                          ByVal Plafond1Enfant As Integer, _
                                          ByVal Plafond2Enfants As Integer, _
                                          ByVal Plafond3Enfants As Integer, _
                                          ByVal Plafond4Enfants As Integer, _
                                          ByVal Plafond5Enfants As Integer, _
                                          ByVal PlafondEnfantSupplementaire As Integer, _
                                          Optional ByVal bThrowExceptionAuLieuDeMessageBox As Boolean = True) As Boolean


        Dim req As String = ""

        req = " UPDATE TSC_Bareme SET "
        req += "   Bareme_Lib = " & ToTxtBDD(Bareme_Lib)
        req += " , Bareme_Plafond_1_Enfant = " & Plafond1Enfant
        req += " , Bareme_Plafond_2_Enfants = " & Plafond2Enfants
        req += " , Bareme_Plafond_3_Enfants = " & Plafond3Enfants
        req += " , Bareme_Plafond_4_Enfants = " & Plafond4Enfants
        req += " , Bareme_Plafond_5_Enfants = " & Plafond5Enfants
        req += " , Bareme_Plafond_Enfant_Supplementaire = " & PlafondEnfantSupplementaire
        req += " WHERE Bareme_Id = " & Bareme_Id

        If BDD.ExecuteUpdate(req, False) = False Then
            ' An id that matches no row is not reported as an error here.
            Return GererRetourErreur(BDD.ErrorMessage, False, bThrowExceptionAuLieuDeMessageBox)
        End If
        Return True
    End Function
#End Region

#Region "Récupération du barème"
    ''' <summary>
    ''' Retourne la tranche de Barème la plus basse pour un QD ou un RF + Nb enfants donné
    ''' </summary>
    ''' <param name="Revenu_ou_QF">Revenu ou QF (on teste un seul cas car utilisation de l'un ou l'autre)</param>
    ''' <param name="Nb_Enfants">Nombre d'enfants</param>
    ''' <returns>Id du barème tranchebareme (-1 en cas d'erreur ou si Aucun barème trouvé )</returns>
    Public Shared Function GetIdTrancheBaremeLaPlusBasse(ByVal Revenu_ou_QF As Integer, ByVal Nb_Enfants As Integer, ByVal bELRETRA As Boolean, Optional ByVal iPeriodeId As Integer = -1) As Integer

        Dim ds As DataSet = Nothing
        Dim req As String = String.Empty

        req = "  SELECT Bareme_Id "
        req &= " FROM " & IIf(bELRETRA, "ELRETRA_BaremePeriode", "TSC_Bareme")
        req &= " WHERE " & Revenu_ou_QF & " <="
        req &= "   (CASE " & Nb_Enfants
        ' Zero children maps to -10, so only a value of -10 or less can match. A household
        ' with no children and a non-negative amount gets no bracket (-1).
        req &= "      WHEN 0 THEN -10"
        req &= "      WHEN 1 THEN Bareme_Plafond_1_Enfant"
        req &= "      WHEN 2 THEN Bareme_Plafond_2_Enfants"
        req &= "      WHEN 3 THEN Bareme_Plafond_3_Enfants"
        req &= "      WHEN 4 THEN Bareme_Plafond_4_Enfants"
        req &= "      WHEN 5 THEN Bareme_Plafond_5_Enfants"
        ' For more than five children the ceiling grows linearly from the five-child one.
        ' Example: 7 children, five-child ceiling 20000 and 3000 per extra child give 20000 +
        ' 3000 * (7 - 5) = 26000.
        req &= "      ELSE Bareme_Plafond_5_Enfants + Bareme_Plafond_Enfant_Supplementaire * (" & Nb_Enfants & " - 5)"
        req &= "    END)"
        ' The period filter applies only to the ELRETRA table, and only when a period is given.
        ' Otherwise brackets from every period compete.
        If bELRETRA AndAlso iPeriodeId <> -1 Then
            req &= " AND Periode_Id = " & iPeriodeId
        End If
        ' The ORDER BY repeats the WHERE expression, so the two CASE lists must stay
        ' identical. Sorting by ceiling ascending with LIMIT 1 picks the lowest bracket whose
        ' ceiling still covers the amount. The amount is inclusive: equal to the ceiling still
        ' matches.
        req &= " ORDER BY (CASE " & Nb_Enfants
        req &= "             WHEN 0 THEN -10"
        req &= "             WHEN 1 THEN Bareme_Plafond_1_Enfant"
        req &= "             WHEN 2 THEN Bareme_Plafond_2_Enfants"
        req &= "             WHEN 3 THEN Bareme_Plafond_3_Enfants"
        req &= "             WHEN 4 THEN Bareme_Plafond_4_Enfants"
        req &= "             WHEN 5 THEN Bareme_Plafond_5_Enfants"
        req &= "             ELSE Bareme_Plafond_5_Enfants + Bareme_Plafond_Enfant_Supplementaire * (" & Nb_Enfants & " - 5)"
        req &= "           END)"
        req &= " LIMIT 1;"

        ' A query error and "no bracket found" both return -1, so callers cannot tell them
        ' apart.
        If BDD.ExecuteSelect(req, "TrancheBareme", ds, False) = False Then
            Return GererRetourErreur(BDD.ErrorMessage, -1, False)
        End If
        If ds.Tables(0).Rows.Count > 0 Then
            Return CInt(ds.Tables(0).Rows(0)("Bareme_Id"))
        Else
            Return -1
        End If

    End Function

    ''' <summary>
    ''' Retourne les infos d'un foyer
    ''' </summary>
    ''' <param name="Hote_Id">Id du Foyer</param>
    ''' <returns>Une structure "InfosFoyer" de type "Bareme"</returns>
    Public Shared Function GetInfosFoyerTS(ByVal Hote_Id As Integer) As InfosFoyer
        Dim ds As DataSet
        Dim structInfosFoyer As New InfosFoyer

        ds = New DataSet

        Dim req As String = "  SELECT HoteInfos_Revenu_Fiscal, HoteInfos_Nb_Enfants_Charge, HoteInfos_Infos_Foyer_Forcees, HoteInfos_TypeJustQf, HoteInfos_Nom_Utilisateur, HoteInfos_Prenom_Utilisateur, HoteInfos_Statut, Bareme_Id "
        req &= " FROM TSF_HoteInfos "
        req &= "   INNER JOIN TSF_Hote USING (HoteInfos_Id) "
        req &= " WHERE TSF_Hote.Hote_Id = " & Hote_Id

        If BDD.ExecuteSelect(req, "InfosFoyerTS", ds) = False Then
            ' Unlike the other readers, a query failure here always throws.
            Throw New System.Exception(BDD.ErrorMessage)
        End If

        ' -1 for numbers and "" for text mean "not set".
        ' ModifierInfosFoyerTSEtCorrigerDroitsAuxAidesSelfABareme turns these back into Null.
        ' When the household has no row, every field keeps these defaults.
        structInfosFoyer.iRevenuFiscal = -1
        structInfosFoyer.iNbEnfantsCharge = -1
        structInfosFoyer.bInfosFoyerForcees = False
        structInfosFoyer.sTypeJustQf = ""
        structInfosFoyer.sNomUtilisateur = ""
        structInfosFoyer.sPrenomUtilisateur = ""
        structInfosFoyer.sStatut = ""
        structInfosFoyer.iBaremeId = -1

        If ds.Tables("InfosFoyerTS").Rows.Count > 0 Then
            If Not IsDBNull(ds.Tables("InfosFoyerTS").Rows(0).Item("HoteInfos_Revenu_Fiscal")) Then
                structInfosFoyer.iRevenuFiscal = ds.Tables("InfosFoyerTS").Rows(0).Item("HoteInfos_Revenu_Fiscal")
            End If
            If Not IsDBNull(ds.Tables("InfosFoyerTS").Rows(0).Item("HoteInfos_Nb_Enfants_Charge")) Then
                structInfosFoyer.iNbEnfantsCharge = ds.Tables("InfosFoyerTS").Rows(0).Item("HoteInfos_Nb_Enfants_Charge")
            End If
            If Not IsDBNull(ds.Tables("InfosFoyerTS").Rows(0).Item("HoteInfos_Infos_Foyer_Forcees")) Then
                structInfosFoyer.bInfosFoyerForcees = ds.Tables("InfosFoyerTS").Rows(0).Item("HoteInfos_Infos_Foyer_Forcees")
            End If
            If Not IsDBNull(ds.Tables("InfosFoyerTS").Rows(0).Item("HoteInfos_TypeJustQf")) Then
                structInfosFoyer.sTypeJustQf = ds.Tables("InfosFoyerTS").Rows(0).Item("HoteInfos_TypeJustQf")
            End If
            If Not IsDBNull(ds.Tables("InfosFoyerTS").Rows(0).Item("HoteInfos_Nom_Utilisateur")) Then
                structInfosFoyer.sNomUtilisateur = ds.Tables("InfosFoyerTS").Rows(0).Item("HoteInfos_Nom_Utilisateur")
            End If
            If Not IsDBNull(ds.Tables("InfosFoyerTS").Rows(0).Item("HoteInfos_Prenom_Utilisateur")) Then
                structInfosFoyer.sPrenomUtilisateur = ds.Tables("InfosFoyerTS").Rows(0).Item("HoteInfos_Prenom_Utilisateur")
            End If
            If Not IsDBNull(ds.Tables("InfosFoyerTS").Rows(0).Item("HoteInfos_Statut")) Then
                structInfosFoyer.sStatut = ds.Tables("InfosFoyerTS").Rows(0).Item("HoteInfos_Statut")
            End If
            If Not IsDBNull(ds.Tables("InfosFoyerTS").Rows(0).Item("Bareme_Id")) Then
                structInfosFoyer.iBaremeId = ds.Tables("InfosFoyerTS").Rows(0).Item("Bareme_Id")
            End If
        End If

        Return structInfosFoyer
    End Function
#End Region


#Region "Récupération du libellé"
    ''' <summary>
    ''' Retourne le libellé du barème passé en paramètre
    ''' </summary>
    ''' <param name="Bareme_Id">id du barème à rechercher</param>
    ''' <returns>une string contenant le libellé du barème passé en paramètres (vide si pas trouvé)</returns>
    Public Shared Function GetLibelle(ByVal Bareme_Id As Integer) As String
        Dim ds As DataSet = Nothing
        Dim req As String = String.Empty

        req = " SELECT Bareme_Lib FROM TSC_Bareme WHERE Bareme_Id = " & Bareme_Id

        If BDD.ExecuteSelect(req, "Libelle", ds) = False Then
            ' A query failure is reported with an empty message and yields "", the same as an
            ' unknown id.
            Return GererRetourErreur("", "", False)
        End If
        If ds.Tables("Libelle").Rows.Count > 0 Then
            Return CStr(ds.Tables("Libelle").Rows(0)("Bareme_Lib"))
        Else
            Return "" 'aucun nom de prestation
        End If

    End Function
#End Region

#Region "Message de création/modification des infos du foyer"
    ''' <summary>
    ''' Renvoie la description des modifications à apporter au message de l'événement de modif Infos Foyer
    ''' </summary>
    ''' <param name="oldInfosFoyer">ancienne structure Infos Foyer</param>
    ''' <param name="newInfosFoyer">nouvelle structure Infos Foyer</param>
    ''' <param name="bELRETRAMultiple">sera ajouté le mot (multiple) pour une ELRETRA multiple</param>
    ''' <returns>description en texte de toutes les modifications apportées à la structure Infos Foyer</returns>
    Public Shared Function GetMessageModifInfosFoyer(ByVal oldInfosFoyer As InfosFoyer, _
                                                     ByVal newInfosFoyer As InfosFoyer, _
                                                     ByVal bELRETRAMultiple As Boolean) As String
        Dim sTexte As String = ""

        ' With this specificity only the bracket is compared. Income and child count are
        ' ignored.
        If Collectivite.IsSpecificiteUtilisee(CollectiviteSpecificite.ValraZo) Then
            If oldInfosFoyer.iBaremeId = -1 Then
                'le barème n'était pas renseigné précédement
                If newInfosFoyer.iBaremeId <> -1 Then
                    sTexte = "Ajout Infos Foyer" & IIf(bELRETRAMultiple, " (multiple)", "") & " : " & Bareme.GetLibelle(newInfosFoyer.iBaremeId)
                End If
            ElseIf newInfosFoyer.iBaremeId = -1 Then
                'le barème n'est plus renseigné
                sTexte = "Suppr Infos Foyer" & IIf(bELRETRAMultiple, " (multiple)", "") & " : " & Bareme.GetLibelle(oldInfosFoyer.iBaremeId)
            ElseIf oldInfosFoyer.iBaremeId <> newInfosFoyer.iBaremeId Then
                'le barème a été modifié
                sTexte = "Modif Infos Foyer" & IIf(bELRETRAMultiple, " (multiple)", "") & " : " & Bareme.GetLibelle(oldInfosFoyer.iBaremeId)
                sTexte &= " -> " & Bareme.GetLibelle(newInfosFoyer.iBaremeId)
            End If

        Else
            ' Without it, the bracket is ignored and only income and child count are compared.
            ' When both old and new income are -1, the text stays empty.
            If oldInfosFoyer.iRevenuFiscal = -1 Then
                'le revenu fiscal n'était pas renseigné précédement
                If newInfosFoyer.iRevenuFiscal <> -1 Then
                    ' The parameter switches the wording between fiscal income with children
                    ' and a plain quotient amount.
                    If ListParametre("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur Then
                        sTexte = "Ajout Infos Foyer" & IIf(bELRETRAMultiple, " (multiple)", "") & " : Revenu=" & Convert.AmountToDecimal(newInfosFoyer.iRevenuFiscal) & " " & Environnement.GetCurrencySymbol & ", Enfants=" & newInfosFoyer.iNbEnfantsCharge
                    Else
                        sTexte = "Ajout Infos Foyer" & IIf(bELRETRAMultiple, " (multiple)", "") & " : " & Convert.AmountToDecimal(newInfosFoyer.iRevenuFiscal) & " " & Environnement.GetCurrencySymbol
                    End If
                End If
            ElseIf newInfosFoyer.iRevenuFiscal = -1 Then
                'le revenu fiscal n'est plus renseigné
                If ListParametre("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur Then
                    sTexte = "Suppr Infos Foyer" & IIf(bELRETRAMultiple, " (multiple)", "") & " : Revenu=" & Convert.AmountToDecimal(oldInfosFoyer.iRevenuFiscal) & " " & Environnement.GetCurrencySymbol & ", Enfants=" & oldInfosFoyer.iNbEnfantsCharge
                Else
                    sTexte = "Suppr Infos Foyer" & IIf(bELRETRAMultiple, " (multiple)", "") & " : " & Convert.AmountToDecimal(oldInfosFoyer.iRevenuFiscal) & " " & Environnement.GetCurrencySymbol
                End If
            ElseIf (oldInfosFoyer.iRevenuFiscal <> newInfosFoyer.iRevenuFiscal) OrElse (oldInfosFoyer.iNbEnfantsCharge <> newInfosFoyer.iNbEnfantsCharge) Then
                'le revenu fiscal a été modifié
                If ListParametre("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur Then
                    sTexte = "Modif Infos Foyer" & IIf(bELRETRAMultiple, " (multiple)", "") & " : Revenu:" & Convert.AmountToDecimal(oldInfosFoyer.iRevenuFiscal) & " " & Environnement.GetCurrencySymbol & ", Enfants:" & oldInfosFoyer.iNbEnfantsCharge
                    sTexte &= " -> Revenu:" & Convert.AmountToDecimal(newInfosFoyer.iRevenuFiscal) & " " & Environnement.GetCurrencySymbol & ", Enfants:" & newInfosFoyer.iNbEnfantsCharge
                Else
                    sTexte = "Modif Infos Foyer" & IIf(bELRETRAMultiple, " (multiple)", "") & " : " & Convert.AmountToDecimal(oldInfosFoyer.iRevenuFiscal) & " " & Environnement.GetCurrencySymbol
                    sTexte &= " -> " & Convert.AmountToDecimal(newInfosFoyer.iRevenuFiscal) & " " & Environnement.GetCurrencySymbol
                End If
            End If
        End If
        ' An empty string means no change worth logging.
        Return sTexte
    End Function
#End Region


#Region "Test si le Barème donné par l'id passé en paramètre est accepté par rapport au QD ou RF et le nb d'enfants passés en param"
    ''' <summary>
    ''' Test si le Barème donné par l'id passé en paramètre est accepté par rapport au QD ou RF et le nb d'enfants passés en param
    ''' </summary>
    ''' <param name="QuotientFamilialOuRevenuFiscal">QD ou RF du foyer</param>
    ''' <param name="NbEnfants">Nb d'enfants à charge</param>
    ''' <param name="Bareme_Id">id du barème à tester</param>
    ''' <returns>True si Accepté, False si pas accepté</returns>
    Public Shared Function IsBaremeAccepte_OBSOLETE(ByVal QuotientFamilialOuRevenuFiscal As Integer, _
                                                    ByVal NbEnfants As Integer, _
                                                    ByVal Bareme_Id As Integer, _
                                                    ByVal bELRETRA As Boolean, _
                                                    Optional ByVal iPeriodeId As Integer = -1) As Boolean

        Try
            Dim ds As New DataSet
            Dim req As String = "SELECT * "
            If bELRETRA Then
                req &= " FROM ELRETRA_BaremePeriode "
            Else
                req &= " FROM TSC_Bareme "
            End If
            req &= " WHERE Bareme_Id = " & Bareme_Id
            ' Here the period filter needs a positive id, unlike the -1 test in
            ' GetIdTrancheBaremeLaPlusBasse.
            If bELRETRA AndAlso iPeriodeId > 0 Then
                req &= "   AND Periode_Id = " & iPeriodeId
            End If
            If Not BDD.ExecuteSelect(req, "Bareme", ds) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                Return False
            End If

            Dim PlafondARespecter As Integer = 0

            'on récupère le plafond correspondant au nombre d'enfants
            Select Case NbEnfants
                ' If no bracket row exists, Rows(0) throws. The Catch below shows the message
                ' and returns False.
                Case 1 : PlafondARespecter = ds.Tables("Bareme").Rows(0).Item("Bareme_Plafond_1_Enfant")
                Case 2 : PlafondARespecter = ds.Tables("Bareme").Rows(0).Item("Bareme_Plafond_2_Enfants")
                Case 3 : PlafondARespecter = ds.Tables("Bareme").Rows(0).Item("Bareme_Plafond_3_Enfants")
                Case 4 : PlafondARespecter = ds.Tables("Bareme").Rows(0).Item("Bareme_Plafond_4_Enfants")
                Case 5 : PlafondARespecter = ds.Tables("Bareme").Rows(0).Item("Bareme_Plafond_5_Enfants")
                Case Is > 5
                    PlafondARespecter = ds.Tables("Bareme").Rows(0).Item("Bareme_Plafond_5_Enfants")
                    PlafondARespecter += ((NbEnfants - 5) * ds.Tables("Bareme").Rows(0).Item("Bareme_Plafond_Enfant_Supplementaire"))
                ' Zero or a negative child count never accepts a bracket.
                Case Else
                    Return False
            End Select


            'on test si le Quotient (ou Revenu) est inférieur au plafond
            If PlafondARespecter >= QuotientFamilialOuRevenuFiscal Then Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Return False
        End Try

    End Function
#End Region

#Region "Est-ce que les tranches de barème ont un libellé?"
    ''' <summary>
    ''' retourne TRUE dès qu'un libellé de barème est utilisé; FALSE si aucun libellé n'est utilisé
    ''' </summary>
    ''' <param name="dt">dataTable des barèmes</param>
    ''' <param name="bViderBaremeLib">
    ''' TRUE: on vide chaque libellé de barème
    ''' FALSE: on "nettoie" chaque libellé de barème
    ''' </param>
    ''' <returns>TRUE: on "nettoie" la colonne Bareme_Lib; FALSE: on vide la colonne Bareme_Lib</returns>
    Public Shared Function IsBaremeLibUtiliseEtNettoyage(ByRef dt As DataTable, Optional ByVal bViderBaremeLib As Boolean = False) As Boolean
        Dim bRetour As Boolean = False

        ' Rows are changed in place in the caller's table.
        For Each row As DataRow In dt.Rows
            If bViderBaremeLib Then
                'on vide la ligne
                row("Bareme_Lib") = ""
            Else
                'on "nettoie" la ligne
                Dim sBaremeLib As String = Convert.SiDbNull(row("Bareme_Lib"), Convert.RetourDbNull.Chaine_vide)
                ' Underscores become spaces first, then all spaces are removed, so "Tranche_A"
                ' becomes "TrancheA". The words below are then stripped, giving "A".
                sBaremeLib = sBaremeLib.Replace("_", " ")
                sBaremeLib = sBaremeLib.Replace(" ", "")
                ' "Tranche" is removed before "Tr"; in the other order, "Tr" would leave
                ' "anche" behind.
                sBaremeLib = sBaremeLib.Replace("Tranche", "").Replace("tranche", "").Replace("TRANCHE", "")
                sBaremeLib = sBaremeLib.Replace("Tr", "").Replace("tr", "").Replace("TR", "")
                sBaremeLib = sBaremeLib.Replace("Bareme", "").Replace("bareme", "").Replace("BAREME", "")
                sBaremeLib = sBaremeLib.Trim

                row("Bareme_Lib") = sBaremeLib

                ' One non-empty cleaned label is enough to return True. When emptying labels,
                ' the result is always False.
                If sBaremeLib.Length > 0 Then
                    'au moins une tranche possède un libellé...
                    bRetour = True
                End If
            End If
        Next
        Return bRetour
    End Function
#End Region

#Region "Modification du foyer sur TS et correction des droits du foyer"
    ''' <summary>
    ''' Modification du foyer sur TS et correction des droits du foyer
    ''' </summary>
    ''' <param name="Hote_Id">id du foyer pressenté</param>
    ''' <param name="newInfosFoyer">les nouvelles infos foyer</param>
    Public Shared Sub ModifierInfosFoyerTSEtCorrigerDroitsAuxAidesSelfABareme(ByVal Hote_Id As Integer, ByVal newInfosFoyer As InfosFoyer)
        Dim req As String = ""
        ' The message compares the stored infos with the new ones, so it must be built before
        ' the UPDATE below overwrites them. An empty message means nothing to log, and no
        ' event is written.
        Dim sTexte As String = GetMessageModifInfosFoyer(GetInfosFoyerTS(Hote_Id), newInfosFoyer, False)
        If sTexte.Length <> 0 Then
            If Evenement.SetEvenFiche(Hote_Id, Acte.Modif_Infos_Foyer, sTexte, -1) = False Then
                Throw New System.Exception(BDD.ErrorMessage)
            End If
        End If

        'update de la fiche foyer
        req = "  UPDATE TSF_HoteInfos "
        req &= " SET "
        req &= "   HoteInfos_Revenu_Fiscal = " & IIf(newInfosFoyer.iRevenuFiscal = -1, "Null", newInfosFoyer.iRevenuFiscal)
        ' Children are nulled when the income is -1, not when the child count is -1. The two
        ' are stored or cleared together.
        req &= " , HoteInfos_Nb_Enfants_Charge = " & IIf(newInfosFoyer.iRevenuFiscal = -1, "Null", newInfosFoyer.iNbEnfantsCharge)
        ' The Boolean is concatenated as its text form, True or False.
        req &= " , HoteInfos_Infos_Foyer_Forcees = " & newInfosFoyer.bInfosFoyerForcees
        ' Nothing and empty strings become Null here and for the status. The user names always
        ' go through ToTxtBDD.
        req &= " , HoteInfos_TypeJustQf = " & IIf(newInfosFoyer.sTypeJustQf Is Nothing OrElse newInfosFoyer.sTypeJustQf.Length = 0, "Null", ToTxtBDD(newInfosFoyer.sTypeJustQf))
        req &= " , HoteInfos_Nom_Utilisateur = " & ToTxtBDD(newInfosFoyer.sNomUtilisateur)
        req &= " , HoteInfos_Prenom_Utilisateur = " & ToTxtBDD(newInfosFoyer.sPrenomUtilisateur)
        req &= " , HoteInfos_Statut = " & IIf(newInfosFoyer.sStatut Is Nothing OrElse newInfosFoyer.sStatut.Length = 0, "Null", ToTxtBDD(newInfosFoyer.sStatut))
        req &= " , Bareme_Id = " & IIf(newInfosFoyer.iBaremeId = -1, "Null", newInfosFoyer.iBaremeId)
        req &= " WHERE HoteInfos_Id IN (SELECT HoteInfos_Id FROM TSF_Hote WHERE Hote_Id = " & Hote_Id & ")"

        If Not BDD.ExecuteUpdate(req, False) Then
            ' The True flag makes the handler throw, so a failed step stops the rest of the
            ' sequence. The event above is already recorded by then.
            GererRetourErreur(BDD.ErrorMessage, False, True)
        End If

        If Collectivite.IsSpecificiteUtilisee(CollectiviteSpecificite.ValraZo) Then
            ' Runs only once the new infos have been written.
            CollectiviteValraZo.AttribuerTarifSelf(Hote_Id)
        End If

        'on gére le cas où le barème ne nous donne plus droit à une précédemment acquise
        Dim sListeAidesQuiRestent As String = ""
        ' Only a set bracket (0 or more) can keep aids. -1 leaves the kept list empty.
        If newInfosFoyer.iBaremeId >= 0 Then
            'on récupère la liste des Aide_Id des prestations qui restent acquises
            Dim ds As New DataSet
            req = "  SELECT Source_Id, Aide_Mnt_Aide, Aide_Id, Bareme_Id, Aide_Usage "
            req &= " FROM AID_Aide "
            req &= " WHERE Bareme_Id = " & newInfosFoyer.iBaremeId
            If Collectivite.IsSpecificiteUtilisee(CollectiviteSpecificite.ValraZo) Then
                Dim sListeUsages As String = CollectiviteValraZo.GetListeUsagesAides(Hote_Id)
                If sListeUsages.Length > 0 Then
                    ' Aids from the configured source are kept only for usages the household
                    ' is entitled to; aids from other sources pass unfiltered. An empty usage
                    ' list adds no filter at all.
                    req &= " AND (Source_Id <> " & CollectiviteValraZo.GetConfigSourceAide() & " OR Aide_Usage IN (" & sListeUsages & "))"
                End If
            End If
            ' The sort puts each (Source_Id, Aide_Usage) group together, with the largest
            ' amount first. The loop below keeps only the first row of each group. Example:
            ' source 3, usage 1 with amounts 50 and 30 keeps only the aid worth 50.
            req &= " ORDER BY Source_Id, Aide_Usage, Aide_Mnt_Aide DESC"

            If Not BDD.ExecuteSelect(req, "Aides", ds, False) Then
                GererRetourErreur(BDD.ErrorMessage, False, True)
            End If

            If ds.Tables("Aides").Rows.Count > 0 Then
                ' -1 starts the loop, so the first row always opens a new group. This assumes
                ' no real Source_Id or Aide_Usage equals -1.
                Dim derniereSourceId As Integer = -1
                Dim dernierUsage As Integer = -1
                For i As Integer = 0 To ds.Tables("Aides").Rows.Count - 1
                    Dim row As DataRow = ds.Tables("Aides").Rows(i)
                    If derniereSourceId <> row.Item("Source_Id") OrElse dernierUsage <> row.Item("Aide_Usage") Then
                        If sListeAidesQuiRestent.Length > 0 Then sListeAidesQuiRestent &= ","
                        sListeAidesQuiRestent &= row.Item("Aide_Id")
                        derniereSourceId = row.Item("Source_Id")
                        dernierUsage = row.Item("Aide_Usage")
                    End If
                Next
            End If
        End If
        'on supprime les aides qui ne sont plus acquises pour le foyer
        req = "  DELETE FROM AID_HoteAide "
        req &= " WHERE Hote_Id = " & Hote_Id
        ' Every aid of the household whose source has at least one bracket-linked aid is
        ' removed, except those in the kept list. With no bracket (-1) or no matching aid, the
        ' list is empty and all of them go.
        req &= "   AND Aide_Id IN (SELECT Aide_Id FROM AID_Aide WHERE Source_Id IN (SELECT DISTINCT Source_Id FROM AID_Aide WHERE Bareme_Id IS NOT NULL)) "
        If sListeAidesQuiRestent.Length > 0 Then
            req &= " AND Aide_Id NOT IN (" & sListeAidesQuiRestent & ")"
        End If
        If Not BDD.ExecuteDelete(req, False) Then
            GererRetourErreur(BDD.ErrorMessage, False, True)
        End If

        If sListeAidesQuiRestent.Length > 0 Then
            Dim dteDebut As Date
            Dim dteFin As Date
            GetDatesDebutFinAide(Now, dteDebut, dteFin)

            'on insert la ou les Aide_Id restantes
            req = "INSERT INTO AID_HoteAide "
            req &= " (Hote_Id, HoteAide_Date_Debut, HoteAide_Date_Fin, Aide_Id) "
            req &= " (SELECT " & Hote_Id
            req &= ", " & ToDateBDD(dteDebut.Date.ToString)
            ' An unset end date (the default Date) is stored as Null.
            If dteFin = Nothing Then
                req &= ",  Null "
            Else
                req &= ", " & ToDateBDD(dteFin.Date.ToString)
            End If
            req &= ",  Aide_Id "
            req &= "  FROM AID_Aide "
            req &= "  WHERE Aide_Id IN (" & sListeAidesQuiRestent & ") "
            ' Aids the household already holds are skipped, so rows that survived the DELETE
            ' keep their original start and end dates.
            req &= "    AND Aide_Id NOT IN (SELECT Aide_Id FROM AID_HoteAide WHERE Hote_Id = " & Hote_Id & ") )"
            If Not BDD.ExecuteInsert(req, False) Then
                GererRetourErreur(BDD.ErrorMessage, False, True)
            End If
        End If


    End Sub
#End Region


#Region "Test l'utilisation du barème et donc savoir s'il est géré ou non"
    ''' <summary>
    ''' Dates de validité d'une aide attribuée le jour _Jour : l'année scolaire qui le contient, du
    ''' premier au dernier jour.
    ''' </summary>
    Public Shared Sub GetDatesDebutFinAide(ByVal _Jour As Date, ByRef _DateDebut As Date, ByRef _DateFin As Date)
        _DateDebut = Data.GetDateDebutAnneeScolaire(_Jour)
        _DateFin = _DateDebut.AddYears(1).AddDays(-1)
    End Sub

    ''' <summary>
    ''' Retourne TRUE si la gestion du Barème est activé (=si on en a saisi au moins 1 dans notre TSC_Bareme)
    ''' </summary>
    ''' <returns># si pas de gestion du barème</returns>
    Public Shared Function UseBareme() As Boolean
        Try
            Dim ds As New DataSet
            Dim req As String = "SELECT COUNT(Bareme_Id) FROM TSC_Bareme"
            If Not BDD.ExecuteSelect(req, "Bareme", ds) Then
                ' A query error is shown and treated as "no bracket management".
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                Return False
            End If

            ' COUNT always returns exactly one row, so Rows(0) exists. Only TSC_Bareme is
            ' counted; ELRETRA_BaremePeriode is not.
            Return (ds.Tables("Bareme").Rows(0)(0) > 0)

        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Return False
        End Try

    End Function

#End Region

End Class
