Imports System.Data
Imports System.Windows.Forms
Imports System.Text
Imports VELRELIA.Global
Imports VELRELIA.Compta
Imports VELRELIA.Conversion
Imports VELRELIA.Database
Imports VELRELIA.Validation
Imports VELRELIA.Passe
Imports VELRELIA.Environnement

Partial Public Class ImportDataSiecle

#Region "Mise à jour élèves existants"

  ' MAJ des champs de l'élève sur sa fiche LorbeVo où il vient d'être réinscrit.
  Private Sub ReprendreInfosAncienEtabVersNouvelleFiche(ByRef drImport As DataRow, ByVal drHoteAncienEtab As DataRow)
    ' Transfert de soldes.
    If Me._TransfererSoldes Then
      ' On transfère les soldes qui sont dus par l'ancien établissement, 
      ' vers la nouvelle fiche. Donc la nouvelle fiche doit afficher un solde positif. Si bien entendu l'ancien établissement
      ' doit encore de l'argent, sinon le solde reste inchangé aux valeurs transférées de l'import Siècle.
      If Variables.ListAppli(Appli.APPLI_restaurant).IsActivate Then TransfererSolde(drImport, drHoteAncienEtab, Appli.APPLI_restaurant)
      ' Each active application transfers its own balance independently of the others.
      If Variables.ListAppli(Appli.APPLI_cafet).IsActivate Then TransfererSolde(drImport, drHoteAncienEtab, Appli.APPLI_cafet)
      If Variables.ListAppli(Appli.APPLI_article).IsActivate Then TransfererSolde(drImport, drHoteAncienEtab, Appli.APPLI_article)
      If Variables.ListAppli(Appli.APPLI_photocop).IsActivate Then TransfererSolde(drImport, drHoteAncienEtab, Appli.APPLI_photocop)
    End If

    ' Transfert de N° cartes
    Dim sNewNumCartesUpdate As String = ""
    Dim sAncienitemsUpdate As String = ""
    Dim sHoteModif As String
    Dim sHoteInfosModif As String

    If Me._TransfererNumerosCartes Then
      If drHoteAncienEtab("Hote_Carte") > 0 Then
        sNewNumCartesUpdate &= ",Hote_Carte = " & drHoteAncienEtab("Hote_Carte")
        ' The coded value is computed with the new establishment's Id, so it is recomputed
        ' rather than copied from the old record.
        sNewNumCartesUpdate &= ",Hote_Carte_Codee = " & Codage.CoderCarte(drHoteAncienEtab("Hote_Carte"), Me._Etab_Id)
        ' The old record's card fields are reset so the same card number is not held by two
        ' records after the transfer.
        sAncienitemsUpdate &= ",Hote_Carte = 0 "
        sAncienitemsUpdate &= ",Hote_Carte_Codee = 0 "
        ' FFA 2828 : C'est volontaire, c'est pas une erreur de libellé
        sHoteInfosModif = CStr(drHoteAncienEtab("Hote_Carte") & " vers 0")
        ' The change is logged on the old record, once per card moved.
        Evenement.SetEvenFiche(CLng(drHoteAncienEtab("Hote_Id")), Acte.Modif_Fiche, sHoteInfosModif)
      End If
      If drHoteAncienEtab("Hote_Carte2").ToString().Length > 0 Then
        sNewNumCartesUpdate &= ",Hote_Carte2 = " & Conversion.Convert.ToTxtBDD(drHoteAncienEtab("Hote_Carte2"))
        sAncienitemsUpdate &= ",Hote_Carte2 = '' "
        ' FFA 2828 : C'est volontaire, c'est pas une erreur de libellé
        sHoteInfosModif = CStr(drHoteAncienEtab("Hote_Carte2") & " vers 0")
        Evenement.SetEvenFiche(CLng(drHoteAncienEtab("Hote_Id")), Acte.Modif_Carte2, sHoteInfosModif)
      End If
    End If

    ' Reprise de la photo si elle existe
    If drHoteAncienEtab("Hote_Photo").ToString.Length > 0 Then
      ' Photo and password go into the same SET list as the card numbers, so they are carried
      ' over even when card transfer is off.
      sNewNumCartesUpdate &= ",Hote_Photo = " & Conversion.Convert.ToTxtBDD(drHoteAncienEtab("Hote_Photo"))
    End If

    ' Reprise du mot de passe s'il existe
    If drHoteAncienEtab("Hote_Pwd").ToString.Length > 0 Then
      sNewNumCartesUpdate &= ",Hote_Pwd = " & Conversion.Convert.ToTxtBDD(drHoteAncienEtab("Hote_Pwd"))
    End If

    ' Suppression de la virgule en début de chaîne.
    sNewNumCartesUpdate = sNewNumCartesUpdate.Trim
    ' Every fragment starts with a comma. Example: ",Hote_Carte = 12,Hote_Photo = 'x'" becomes
    ' "Hote_Carte = 12,Hote_Photo = 'x'".
    sNewNumCartesUpdate = sNewNumCartesUpdate.Trim(New Char() {","c})
    sAncienitemsUpdate = sAncienitemsUpdate.Trim
    sAncienitemsUpdate = sAncienitemsUpdate.Trim(New Char() {","c})

    ' If nothing was collected, no UPDATE is sent, because an empty SET clause would not be
    ' valid SQL.
    If sNewNumCartesUpdate.Length > 0 Then
      ' Le second paramètre = False empêche la validation de la transaction : 
      sHoteModif = " UPDATE TSF_Hote " & _
                     "SET " & sNewNumCartesUpdate & _
                   " WHERE Hote_Id = " & drImport("Hote_Id")
      ' Any failed update throws with the database message, which stops this pupil's carry-over
      ' at that point.
      If Not Variables.BDD.ExecuteUpdate(sHoteModif, False) Then
        Throw New Exception(Variables.BDD.ErrorMessage)
      End If
    End If

    ' The old record is cleared and its HoteInfos date touched only when card numbers moved.
    ' Photo and password stay on the old record.
    If sAncienitemsUpdate.Length > 0 Then
      ' Il n'y a pas que les numéros de cartes qui sont pris en compte pour cette procédure.
      ' Le second paramètre = False empêche la validation de la transaction : 
      sHoteInfosModif = " UPDATE TSF_Hote " & _
                       "SET " & sAncienitemsUpdate & _
                     " WHERE Hote_Id = " & drHoteAncienEtab("Hote_Id") & ";"
      ' Both statements go in one batch separated by semicolons, so one failure reports a single
      ' error for both.
      sHoteInfosModif &= " UPDATE TSF_HoteInfos SET HoteInfos_LastModif = " & Conversion.Convert.ToDateBDD(Now.Date) & _
                         " WHERE HoteInfos_Id = " & drHoteAncienEtab("HoteInfos_Id") & ";"
      If Not Variables.BDD.ExecuteUpdate(sHoteInfosModif, False) Then
        Throw New Exception(Variables.BDD.ErrorMessage)
      End If
    End If

  End Sub

  Private Function RetaillerLongueurChampsTexte(ByVal sTexte As String, ByVal iTailleChamp As Integer) As String
    ' Math.Min keeps Substring in range for text shorter than the field. Example: ("ABCDEF", 4)
    ' gives "ABCD", ("AB", 4) gives "AB".
    Return sTexte.Substring(0, Math.Min(sTexte.Length, iTailleChamp))
  End Function

  Private Sub TransfererSolde(ByRef drImport As DataRow, ByVal drHoteAncienEtab As DataRow, ByVal _Appli As Appli)
    Dim iCompteDebiteur, iIdCreancier As Integer
    Dim iCompteCrediteur, iIdDebiteur As Integer
    Dim sNomCrediteur, sNomDebiteur As String
    Dim iModeCrediteur, iModeDebiteur As Integer
    Dim sMotif, sLibelleEmetteur As String
    Dim ancien_compte_resto_eleve As Integer = Nothing
    Dim ancien_compte_resto_pers As Integer = Nothing
    Dim new_compte_resto_eleve As Integer = Nothing
    Dim new_compte_resto_pers As Integer = Nothing

    Dim LibelleAppli As String = rmAppli.GetString(_Appli)

    ' 1 ) On recherche les listes de comptes des deux établissements.
    Select Case _Appli
      Case Appli.APPLI_restaurant
        Resto.GetCompteSelf(TypeHote.Eleve, CInt(drHoteAncienEtab("Etab_Id")), ancien_compte_resto_eleve, ancien_compte_resto_pers)
        Resto.GetCompteSelf(TypeHote.Eleve, Me._Etab_Id, new_compte_resto_eleve, new_compte_resto_pers)
      Case Appli.APPLI_cafet
        Resto.GetCompteCafet(TypeHote.Eleve, CInt(drHoteAncienEtab("Etab_Id")), ancien_compte_resto_eleve, ancien_compte_resto_pers)
        Resto.GetCompteCafet(TypeHote.Eleve, Me._Etab_Id, new_compte_resto_eleve, new_compte_resto_pers)
      Case Appli.APPLI_article
        ArticleAVendre.GetCompteArticleAVendre(TypeHote.Eleve, CInt(drHoteAncienEtab("Etab_Id")), ancien_compte_resto_eleve, ancien_compte_resto_pers)
        ArticleAVendre.GetCompteArticleAVendre(TypeHote.Eleve, Me._Etab_Id, new_compte_resto_eleve, new_compte_resto_pers)
      Case Appli.APPLI_photocop
        Photocop.GetComptePhotocop(TypeHote.Eleve, CInt(drHoteAncienEtab("Etab_Id")), ancien_compte_resto_eleve, ancien_compte_resto_pers)
        Photocop.GetComptePhotocop(TypeHote.Eleve, Me._Etab_Id, new_compte_resto_eleve, new_compte_resto_pers)
    End Select

    ' Impossible n'est pas français
    If ancien_compte_resto_eleve < 1 OrElse new_compte_resto_eleve < 1 Then
      Throw New Exception("Erreur de récupération des comptes. Veuillez vérifier les liaisons des comptes.")
    End If

    ' On reprend le solde de l'ancien établissement.
    Dim montantTotal As Integer = Journal.GetSoldeCompte(ancien_compte_resto_eleve, drHoteAncienEtab("Hote_Id"))
    ' The Integer balance is read as a Boolean here, so a zero balance skips the whole transfer
    ' and writes no journal entry.
    If montantTotal Then
      If montantTotal > 0 Then
        ' Cas où l'ancien établissement doit de l'argent à l'élève, le transfert doit être effectué
        ' de l'ancien établissement vers la nouvelle fiche élève.
        iIdDebiteur = drHoteAncienEtab("Hote_Id")
        iCompteDebiteur = ancien_compte_resto_eleve
        iModeDebiteur = CInt(drHoteAncienEtab("Hote_Mode"))
        sNomDebiteur = drHoteAncienEtab("Etab_Nom")
        iIdCreancier = drImport("Hote_Id")
        iCompteCrediteur = new_compte_resto_eleve
        iModeCrediteur = CInt(drImport("Hote_Mode"))
        sNomCrediteur = Me._EtabNom
      Else
        ' Cas où c'est la nouvelle fiche qui doit de l'argent à l'ancien établissement.
        ' Le transfert de solde est donc de la nouvelle fiche vers l'ancien établissement.
        iIdDebiteur = drImport("Hote_Id")
        iCompteDebiteur = new_compte_resto_eleve
        iModeDebiteur = CInt(drImport("Hote_Mode"))
        sNomDebiteur = Me._EtabNom
        iIdCreancier = drHoteAncienEtab("Hote_Id")
        iCompteCrediteur = ancien_compte_resto_eleve
        iModeCrediteur = CInt(drHoteAncienEtab("Hote_Mode"))
        sNomCrediteur = drHoteAncienEtab("Etab_Nom")
        ' The amount is negated so the transfer always carries a positive value and the
        ' direction comes only from the debtor/creditor swap. Example: an old balance of -1250
        ' becomes a transfer of 1250 from the new record to the old school.
        montantTotal = -montantTotal
      End If

      ' Motif et libellé émetteur
      sMotif = "Solde '" & LibelleAppli & "' (" & Conversion.Convert.AmountToDecimal(montantTotal) _
               & " " & Environnement.Environnement.GetCurrencySymbol() _
               & ") pour '" & sNomCrediteur & "'"
      sLibelleEmetteur = "Solde '" & LibelleAppli & "' (" & Conversion.Convert.AmountToDecimal(montantTotal) _
               & " " & Environnement.Environnement.GetCurrencySymbol() _
               & ") depuis '" & sNomDebiteur & "'"

      ' Création du transfert
      If Journal.InsertTransfertSimple(iIdDebiteur, iCompteDebiteur, iModeDebiteur, sMotif, iIdCreancier, iCompteCrediteur, iModeCrediteur, sLibelleEmetteur, montantTotal, Now) < 1 Then
        Throw New Exception("Erreur lors du transfert du solde " & LibelleAppli & " avec sa fiche de '" & drHoteAncienEtab("Etab_Nom") & "'")
      End If
    End If
  End Sub

#End Region

#Region "Recherche d'élèves"

  ''' <summary>
  ''' Matching runs in three passes: INE, then name with birth date or IdSconet, then IdSconet
  ''' with birth date. Every conflict is recorded through AjouterHoteNonTraite and returns
  ''' RowHoteDoublon. No match returns RowHoteNouveau.
  ''' </summary>
  Private Function TrouverEleve(ByVal drImport As DataRow) As DataRow
    '
    ' Recherche dans la base des élèves (dans le propre établissement LorbeVo de la fiche) :
    ' - Si pas un seul élève => rejet
    ' - appariement d'un seul élève : 1 - Par l'INE
    '                                 2 - Par nom/préno/naiss
    ' - sinon rejet
    '
    Dim sNom As String = drImport("Hote_Elenom")
    Dim sPrenom As String = drImport("Hote_Elepre")
    Dim dtNaissance As Date = drImport("Hote_Naissance")
    Dim sIne As String = drImport("HoteInfos_Ine")
    Dim iIdSconet As Integer = drImport("HoteInfos_Elenoet")

    Dim sNomEleve As String
    Dim drEleve As DataRow
    Dim drSelectElevesFiche As DataRow()

    sNomEleve = GetNomPrenom(sNom, sPrenom)

    ' Recherche d'un élève dans la fiche élève :
    drEleve = Nothing
    If sIne.Length > 0 Then
      drSelectElevesFiche = _TableEleves.Select("HoteInfos_Ine = " & Conversion.Convert.ToTxtBDD(sIne))
      If drSelectElevesFiche.Length > 1 Then
        ' D'un seul élève dans l'import Siècle, on a obtenu plusieurs fiches à mettre à jour.
        AjouterHoteNonTraite(drImport, drSelectElevesFiche, drSelectElevesFiche.Length & " élèves ont actuellement ce même INE dans LorbeVo.")
        Return RowHoteDoublon
      ElseIf drSelectElevesFiche.Length = 1 Then
        ' A Date equal to Nothing (DateTime.MinValue) is treated here as "no birth date in the
        ' import".
        If Not IsDBNull(drSelectElevesFiche(0)("Hote_Naissance")) AndAlso dtNaissance <> Nothing Then
          ' A birth date mismatch is rejected only when the name also differs. With the same
          ' name and surname the record is still accepted.
          If drSelectElevesFiche(0)("Hote_Naissance") <> dtNaissance Then
            If sNomEleve <> GetNomPrenom(drSelectElevesFiche(0)("Hote_Elenom"), drSelectElevesFiche(0)("Hote_Elepre")) Then
              ' Le nom/prénom/date de naissance diffèrent entre Siècle et LorbeVo,
              ' on marque l'élève comme non traité.
              AjouterHoteNonTraite(drImport, drSelectElevesFiche(0), "Même INE mais dates de naissance différentes entre Siècle et LorbeVo. Veuillez vérifier la fiche LorbeVo.")
              Return RowHoteDoublon
            Else
              ' Le nom et prénom sont identiques, on affecte alors l'élève.
              Return drSelectElevesFiche(0)
            End If
          Else
            Return drSelectElevesFiche(0)
          End If
        Else
          ' Without a comparable birth date, an INE match is kept only if the first letters of
          ' the surname and the first name agree. Example: Dupont against Durand passes on the
          ' surname.
          If drSelectElevesFiche(0)("Hote_Elenom").ToString.Substring(0, 1) = sNom.Substring(0, 1) AndAlso _
             drSelectElevesFiche(0)("Hote_Elepre").ToString.Substring(0, 1) = sPrenom.Substring(0, 1) Then
            Return drSelectElevesFiche(0)
          Else
            AjouterHoteNonTraite(drImport, drSelectElevesFiche(0), "Même INE mais noms/prénoms différents entre Siècle et LorbeVo. Veuillez vérifier la fiche LorbeVo.")
            Return RowHoteDoublon
          End If
        End If
      End If
    End If

    ' ---------
    ' On arrive sur une recherche par nom/prénom/naissance :
    ' ---------
    ' Le but de cette section est d'affecter a chaque hôte SIECLE son hôte LorbeVo
    ' correspondant.
    ' Pour ce faire, on recherche les fiches LorbeVo de mêmes nom et prénom.

    Dim drHote As DataRow
    Dim dtNaissanceHote As Date
    Dim sNaissanceImport, sNaissanceHote As String
    Dim nb_ecarts As Integer
    Dim j As Integer
    Dim drHoteFina As DataRow = Nothing
    Dim drSelectHoteAncien As DataRow() = _TableEleves.Select("NOM_PRENOM = " & Conversion.Convert.ToTxtBDD(sNomEleve))
    For Each drHote In drSelectHoteAncien
      If Not IsDBNull(drHote("Hote_Naissance")) AndAlso dtNaissance <> Nothing Then
        If drHote("Hote_Naissance") = dtNaissance Then
          ' An INE conflict counts only when both sides hold a non-empty INE. An empty INE on
          ' either side never blocks the match.
          If Not IsDBNull(drHote("HoteInfos_Ine")) AndAlso drHote("HoteInfos_Ine").ToString.Length > 0 AndAlso (sIne.Length <> 0 AndAlso sIne.CompareTo(drHote("HoteInfos_Ine")) <> 0) Then
            ' INE différents
            AjouterHoteNonTraite(drImport, drHote, "Même date de naissance mais INE différents entre Siècle et LorbeVo. Veuillez vérifier la fiche LorbeVo.")
            Return RowHoteDoublon
          End If
          ' IdSconet différents : si IdSconet non vides dans les 2 sources pour un élève, il doit
          ' être le même.
          If drHote("HoteInfos_Elenoet") <> 0 AndAlso iIdSconet <> 0 AndAlso iIdSconet <> drHote("HoteInfos_Elenoet") Then
            If Variables.ListAppli(VELRELIA.Global.Appli.APPLI_scolarite).IsActivate Then
              AjouterHoteNonTraite(drImport, drHote, "Même date de naissance mais IdSconet différents entre Siècle et LorbeVo. Veuillez vérifier la fiche LorbeVo.")
              Return RowHoteDoublon
            End If
          End If
          ' A second candidate never replaces the first. Any ambiguity sends the pupil to review
          ' instead of picking one record.
          If drHoteFina Is Nothing Then
            drHoteFina = drHote
          Else
            AjouterHoteNonTraite(drImport, New DataRow() {drHote, drHoteFina}, "Plusieurs fiches LorbeVo peuvent être rattachées à cet élève provenant de Siècle. Veuillez vérifier et compléter les fiches LorbeVo (INE, nom/prénom, date de naissance).")
            Return RowHoteDoublon
          End If
        Else
          ' Si Elenoet identique et non vide mais dates de naissance différentes : on ne touche pas à la fiche
          If drHote("HoteInfos_Elenoet") <> 0 AndAlso iIdSconet <> 0 AndAlso iIdSconet = drHote("HoteInfos_Elenoet") Then
            AjouterHoteNonTraite(drImport, drHote, "Même IdSconet mais dates de naissance différentes entre Siècle et LorbeVo. Veuillez vérifier la fiche LorbeVo.")
            Return RowHoteDoublon
          End If
          ' On teste si il n'y a qu'une erreur de saisie sur la date de naissance (LorbeVo et Siècle ont la
          ' même date de naissance à un chiffre près)
          dtNaissanceHote = CDate(drHote("Hote_Naissance"))
          sNaissanceImport = dtNaissance.ToShortDateString()
          sNaissanceHote = dtNaissanceHote.ToShortDateString()
          ' This catches a likely typing slip: dates in the short-date format of the running
          ' culture that differ in exactly one character. Example: 12/03/2005 against 13/03/2005
          ' gives one difference and is flagged. 12/03/2005 against 21/03/2005 gives two
          ' differences, so this record is skipped silently.
          If sNaissanceImport.Length = sNaissanceHote.Length Then
            nb_ecarts = 0
            For j = 0 To (sNaissanceImport.Length - 1)
              If sNaissanceImport(j) <> sNaissanceHote(j) Then
                nb_ecarts += 1
              End If
            Next
            If nb_ecarts = 1 Then
              AjouterHoteNonTraite(drImport, drHote, "Dates de naissance différentes à 1 chiffre près entre Siècle et LorbeVo. Veuillez vérifier la fiche LorbeVo.")
              Return RowHoteDoublon
            End If
          End If
        End If
      ElseIf drHote("HoteInfos_Elenoet") <> 0 AndAlso iIdSconet <> 0 Then
        ' Date de naissance vide dans Siècle ou dans la fiche : l'IdSconet sert alors au rattachement.
        If iIdSconet = drHote("HoteInfos_Elenoet") Then
          If Not IsDBNull(drHote("HoteInfos_Ine")) AndAlso drHote("HoteInfos_Ine").ToString.Length > 0 AndAlso (sIne.Length <> 0 AndAlso sIne.CompareTo(drHote("HoteInfos_Ine")) <> 0) Then
            ' INE différents, Elenoet identiques : on a deux élèves différents, on
            ' abandonne donc ce cas de figure.
            AjouterHoteNonTraite(drImport, drHote, "Même IdSconet mais INE différents entre Siècle et LorbeVo. Veuillez vérifier la fiche LorbeVo.")
            Return RowHoteDoublon
          Else
            If drHoteFina Is Nothing Then
              drHoteFina = drHote
            Else
              AjouterHoteNonTraite(drImport, New DataRow() {drHote, drHoteFina}, "Plusieurs fiches LorbeVo peuvent être rattachées à cet élève provenant de Siècle. Veuillez vérifier et compléter les fiches LorbeVo (INE, nom/prénom, date de naissance).")
              Return RowHoteDoublon
            End If
          End If
        End If
      ElseIf drHote("Vieille_Division_Sortante") = False Then
        ' Aucun IdSconet commun et pas de date de naissance comparable :
        ' on ne retient que les fiches qui ne sont pas dans une ancienne division sortante.
        If drHoteFina Is Nothing Then
          drHoteFina = drHote
        Else
          AjouterHoteNonTraite(drImport, New DataRow() {drHote, drHoteFina}, "Plusieurs fiches LorbeVo peuvent être rattachées à cet élève provenant de Siècle. Veuillez vérifier et compléter les fiches LorbeVo (INE, nom/prénom, date de naissance).")
          Return RowHoteDoublon
        End If
      End If
    Next
    ' A match from the name pass wins before the IdSconet/birth date pass is tried.
    If Not drHoteFina Is Nothing Then
      Return drHoteFina
    End If

    ' ---------
    ' Identification d'un élève par son IdSconet et sa date de naissance
    ' ---------
    If iIdSconet > 0 AndAlso dtNaissance <> Nothing Then
      ' This pass finds pupils whose name changed, so both IdSconet and birth date must match
      ' exactly.
      drSelectElevesFiche = _TableEleves.Select("HoteInfos_Elenoet = " & iIdSconet & " AND Hote_Naissance = " & Conversion.Convert.ToDateBDD(dtNaissance))
      If drSelectElevesFiche.Length > 1 Then
        ' D'un seul élève dans l'import Siècle, on a obtenu plusieurs fiches à mettre à jour.
        AjouterHoteNonTraite(drImport, drSelectElevesFiche, "Plusieurs fiches LorbeVo ont les mêmes IdSconet/Date de naissance que cet élève provenant de Siècle. Veuillez régulariser les fiches LorbeVo (IdSconet, nom/prénom, date de naissance).")
        Return RowHoteDoublon
      ElseIf drSelectElevesFiche.Length = 1 Then
        If Not IsDBNull(drSelectElevesFiche(0)("HoteInfos_Ine")) AndAlso drSelectElevesFiche(0)("HoteInfos_Ine").ToString.Length > 0 AndAlso (sIne.Length <> 0 AndAlso sIne.CompareTo(drSelectElevesFiche(0)("HoteInfos_Ine")) <> 0) Then
          ' Même date de naissance, même IdSconet mais INE différents.
          AjouterHoteNonTraite(drImport, drSelectElevesFiche(0), "Même date de naissance, même IdSconet mais INE différents entre Siècle et LorbeVo. Veuillez vérifier la fiche LorbeVo.")
          Return RowHoteDoublon
        Else
          ' Even with IdSconet and birth date equal, the first letters of the surname and the
          ' first name must still agree.
          If drSelectElevesFiche(0)("Hote_Elenom").ToString.Substring(0, 1) = sNom.Substring(0, 1) AndAlso _
             drSelectElevesFiche(0)("Hote_Elepre").ToString.Substring(0, 1) = sPrenom.Substring(0, 1) Then
            Return drSelectElevesFiche(0)
          Else
            ' Les nom et prénoms ne sont plus les mêmes entre les années.
            AjouterHoteNonTraite(drImport, drSelectElevesFiche(0), "Même IdSconet, même date de naissance mais noms/prénoms différents entre Siècle et LorbeVo. Veuillez vérifier la fiche LorbeVo.")
            Return RowHoteDoublon
          End If
        End If
      End If
    End If

    ' Pas d'enfant retrouvé, on crée une nouvelle fiche.
    Return RowHoteNouveau
  End Function

  ''' <summary>
  ''' This search records nothing for review. It returns only a row, RowHoteDoublon or
  ''' RowHoteNouveau.
  ''' </summary>
  Private Function TrouverEleveAutresEtab(ByVal sNom As String, ByVal sPrenom As String, ByVal dtNaissance As Date, ByVal sIne As String, ByVal iIdSconet As Integer) As DataRow

    ' S'il ne trouve pas l'élève on place un null dans le DataRow
    Dim dr, drEleveNonDefini, drEleveDefini As DataRow
    Dim nom_prenom As String
    Dim i As Integer
    Dim drt As DataRow()

    If sIne.Length > 0 Then
      ' Every branch of the loop below returns, so only the most recently created record
      ' carrying this INE decides the result.
      drt = _TableElevesAutresEtab.Select("HoteInfos_Ine = " & Conversion.Convert.ToTxtBDD(sIne), "HoteInfos_Creation DESC")
      If drt.Length > 0 Then
        For i = 0 To drt.Length - 1
          If Not IsDBNull(drt(i)("Hote_Naissance")) AndAlso dtNaissance <> Nothing Then
            ' Unlike the current-school search, a birth date mismatch on an INE match rejects
            ' the record even when the names agree.
            If drt(i)("Hote_Naissance") <> dtNaissance Then
              Return RowHoteDoublon
            Else
              Return drt(i)
            End If
          Else
            If sNom.Substring(0, 1) <> drt(i)("Hote_Elenom").ToString.Substring(0, 1) OrElse _
              sPrenom.Substring(0, 1) <> drt(i)("Hote_Elepre").ToString.Substring(0, 1) Then
              Return RowHoteDoublon
            Else
              Return drt(i)
            End If
          End If
        Next
      End If
    End If

    ' Cas sans INE
    ' Le but de cette section est d'affecter a chaque hôte SIECLE son hôte LorbeVo
    ' correspondant.
    ' Pour ce faire, on recherche les fiches LorbeVo de mêmes nom et prénom.

    drEleveNonDefini = Nothing
    drEleveDefini = Nothing

    nom_prenom = GetNomPrenom(sNom, sPrenom)

    drt = _TableElevesAutresEtab.Select("NOM_PRENOM = " & Conversion.Convert.ToTxtBDD(nom_prenom))

    ' First pass: only records whose birth date equals the imported one. Two such records make
    ' the result a duplicate.
    For Each dr In drt ' Recherche sans INE
      If Not IsDBNull(dr("Hote_Naissance")) Then
        ' Cas d'un nom et prenom se trouvant déjà dans la base avec date de naissance identique.
        If dtNaissance <> Nothing Then
          If dr("Hote_Naissance") = dtNaissance Then
            If Not IsDBNull(dr("HoteInfos_Ine")) AndAlso dr("HoteInfos_Ine").ToString.Length > 0 AndAlso (sIne.Length <> 0 AndAlso sIne.CompareTo(dr("HoteInfos_Ine")) <> 0) Then
              Return RowHoteDoublon
            End If
            If drEleveDefini Is Nothing Then 
              drEleveDefini = dr
            Else
              Return RowHoteDoublon
            End If
          End If
        End If
      End If
    Next
    If Not drEleveDefini Is Nothing Then Return drEleveDefini
    ' Recherche parmi les fiches dont la date de naissance ne peut être comparée.
    For Each dr In drt
      ' The second pass runs only when no exact date match exists. A missing import date lets
      ' records with a date through too.
      If IsDBNull(dr("Hote_Naissance")) OrElse dtNaissance = Nothing Then
        ' The record is accepted when either INE is empty or both INEs are equal.
        If IsDBNull(dr("HoteInfos_Ine")) OrElse dr("HoteInfos_Ine").ToString.Length <= 0 OrElse sIne.Length = 0 OrElse sIne.CompareTo(dr("HoteInfos_Ine")) = 0 Then
          If drEleveNonDefini Is Nothing Then
            drEleveNonDefini = dr
          Else
            Return RowHoteDoublon
          End If
        End If
      End If
    Next
    If Not drEleveNonDefini Is Nothing Then Return drEleveNonDefini
    ' Pas d'enfant retrouvé, on crée une nouvelle fiche.
    Return RowHoteNouveau

  End Function

#End Region

End Class
