Option Strict Off
Option Explicit On

Imports System.Data
Imports VELRELIA.DataClass
Imports VELRELIA.Protocole.Protocole

Partial Public Class Data

#Region "Indicateurs"

    ''' <summary>
    ''' Retourne le statut d'aide (1 aide au moins) d'un eleve
    ''' </summary>
    ''' <param name="_Hote_Id">ID de l'eleve        </param>
    ''' <param name="_Jour">Jour pour la verif (obsoleta : non utilisé, gardé pour compatibilite ascendante)</param>
    ''' <returns>Statut eleve aide</returns>
    ''' <remarks></remarks>
    Public Shared Function IsEleveAide(ByVal _Hote_Id As Int32, ByVal _Jour As Date) As Boolean
        ' Aided means GetTotalAide returns more than 0 across all usages. _Jour is forwarded as
        ' given.
        Return GetTotalAide(_Hote_Id, Usage.Tous, _Jour) > 0
    End Function

    ''' <summary>
    ''' Retourne le statut d'aide (1 aide au moins) d'un eleve pour un usage particulier
    ''' </summary>
    ''' <param name="_Hote_Id">ID de l'eleve        </param>
    ''' <param name="_Usage">Usage demande</param>
    ''' <param name="_Jour">Jour pour la verif (obsoleta : non utilisé, gardé pour compatibilite ascendante)</param>
    ''' <returns>Statut eleve aide</returns>
    ''' <remarks></remarks>
    Public Shared Function IsEleveAide(ByVal _Hote_Id As Int32, ByVal _Usage As Usage, ByVal _Jour As Date) As Boolean
        ' Same rule as above, limited to one usage.
        Return GetTotalAide(_Hote_Id, _Usage, _Jour) > 0
    End Function

    ''' <summary>
    ''' Verification de tous les indicateurs qui font qu'un eleve a le droit ou non d'effectuer l'action demandee
    ''' </summary>
    ''' <param name="_Hote_Id">Id de la personne en cours</param>
    ''' <param name="_TypeHote">Type de la personne</param>
    ''' <param name="_Etab_Id">Id Etablissement</param>
    ''' <param name="_Jour">Date du jour</param>
    ''' <param name="_Appli_Id">Id de l'application qui fait la demande</param>
    ''' <param name="_Usage">Id de l'usage demande</param>
    ''' <param name="_NumBorne"></param>
    ''' <param name="_AfficheRapport"></param>
    ''' <returns>True si toutes les conditions sont satisfaites sinon False avec tout de meme le retour des erreurs dans le rapport</returns>
    ''' <remarks></remarks>
    Public Shared Function IsAccesPermis(ByVal _Hote_Id As Int32, ByVal _TypeHote As TypeHote, _
                                         ByVal _Etab_Id As Int32, ByVal _Jour As Date, ByVal _Appli_Id As Appli, _
                                         ByVal _Usage As Usage, ByVal _NumBorne As Int32, ByVal _AfficheRapport As Boolean) As Boolean

        'Si 1er indicateur ko
        If Not IsFicheValide(_Hote_Id) Then
            ' Record status is checked before the card, and the first failure returns at once, so
            ' later checks and the per-application rules never run. These two report lines are
            ' added whatever _AfficheRapport says.
            Rapport.Add(rmErreur.GetString("FicheValideKo"), Color.Red)
            Return False
        End If

        'Si 2eme indicateur ko
        If Not IsCarteValide(_Hote_Id, _Jour) Then
            Rapport.Add(rmErreur.GetString("CarteValideKo"), Color.Red)
            Return False
        End If

        ' An application with no Case here ends the function without a Return, which yields the
        ' Boolean default, False, and adds no report line.
        Select Case _Appli_Id
            Case Appli.Self
                Return Resto.IsAccesPermisSelf(_Hote_Id, _TypeHote, _Etab_Id, _Jour, _Usage, _NumBorne, _AfficheRapport)

            Case Appli.Cafeteria
                Return Resto.IsAccesPermisCafet(_Hote_Id, _TypeHote, _Etab_Id, _Jour, _Usage, _NumBorne, _AfficheRapport)

            Case Appli.Reservation
                Return Reserv.IsAccesPermisReserv(_Hote_Id, _TypeHote, _Etab_Id, _Jour, _NumBorne, _AfficheRapport)

            Case Appli.Acces
                Return Acces.IsAccesPermisAcces(_Hote_Id, _Etab_Id, _Jour, _NumBorne, _AfficheRapport)

            Case Appli.Photocopie
                Return Photocop.IsAccesPermisPhotocop(_Hote_Id, _TypeHote, _Etab_Id, _Jour, _Usage, _NumBorne, _AfficheRapport)

        End Select
    End Function

    ''' <summary>
    ''' Verification de tous les indicateurs qui font qu'un eleve a le droit ou non d'effectuer l'action demandee
    ''' </summary>
    ''' <param name="_Hote_Id">Id de la personne en cours</param>
    ''' <param name="_TypeHote">Type de la personne</param>
    ''' <param name="_Etab_Id">Id Etablissement</param>
    ''' <param name="_Jour">Date du jour</param>
    ''' <param name="_Appli_Id">Id de l'application qui fait la demande</param>
    ''' <param name="_Usage">Id de l'usage demande</param>
    ''' <param name="_NumBorne"></param>
    ''' <returns>True si toutes les conditions sont satisfaites sinon False</returns>
    ''' <remarks></remarks>
    Public Shared Function IsAccesPermis(ByVal _Hote_Id As Int32, ByVal _TypeHote As TypeHote, _
                                         ByVal _Etab_Id As Int32, ByVal _Jour As Date, _
                                         ByVal _Appli_Id As Appli, ByVal _Usage As Usage, _
                                         ByVal _NumBorne As Int32) As Boolean

        ' Same checks without asking for the report to be shown.
        Return IsAccesPermis(_Hote_Id, _TypeHote, _Etab_Id, _Jour, _Appli_Id, _Usage, _NumBorne, False)
    End Function

    ''' <summary>
    ''' Retourne le statut "du jour" de l'anniversaire d'une personne pour le chef etabl
    ''' </summary>
    ''' <param name="_Hote_Id">ID de la personne</param>
    ''' <returns>Vrai si l'anniversaire est ce jour</returns>
    ''' <remarks></remarks>
    Public Shared Function IsAnniversaire(ByVal _Hote_Id As Int32) As Boolean
        Dim ds As New DataSet
        Dim sSql As String
        Dim datNaissance As Date

        sSql = "SELECT Hote_Naissance "
        sSql &= "FROM TSF_Hote "
        sSql &= "WHERE Hote_Id = " & _Hote_Id & " "

        ' Expects one row with a non-null birth date for this Id, since neither Rows(0) nor CDate
        ' is guarded.
        If Not BDD.ExecuteSelect(sSql, "Liste", ds) Then
            ' On a database error these checks show a modal box that blocks the calling thread
            ' until dismissed, then answer False.
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Else
            datNaissance = CDate(ds.Tables(0).Rows(0)("Hote_Naissance"))
            Return IsAnniversaire(datNaissance)
        End If
    End Function

    ''' <summary>
    ''' Retourne le statut "du jour" de l'anniversaire d'une personne pour le chef etabl
    ''' </summary>
    ''' <param name="_DateNaissance">Date de naissance a verifier</param>
    ''' <returns>Vrai si l'anniversaire est ce jour</returns>
    ''' <remarks></remarks>
    Public Shared Function IsAnniversaire(ByVal _DateNaissance As Date) As Boolean
        ' Day and month are compared with the machine clock, not a passed date, and the year is
        ' ignored. A leap-day birth date therefore matches only in leap years.
        If _DateNaissance.Day = Now.Day And _DateNaissance.Month = Now.Month Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Verifie si dans le PPO associe a un eleve, on a precise qu'il adherait au prelevement.
    ''' Cela a aussi pour effet de specifier si un eleve a deja ete pointe dans l'application de rachat de valeurs.
    ''' </summary>
    ''' <param name="Hote_Id">Id de l'eleve</param>
    ''' <returns>Vrai ou faux</returns>
    Public Shared Function IsAutorisePrelevement(ByVal Hote_Id As Int32) As Boolean
        Dim ds As New DataSet
        Dim sSql As String

        ' A null consent on the main bank record reads as False. With no main record, the result
        ' is also False.
        sSql = "  SELECT COALESCE(HoteRib_AutorisePrelev, False) AS HoteRib_AutorisePrelev "
        sSql &= " FROM TSC_HoteRib "
        sSql &= " WHERE Hote_Id = " & Hote_Id
        sSql &= "   AND HoteRib_Rib_Principal = True "

        If Not BDD.ExecuteSelect(sSql, "PrelevAutorise", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        If ds.Tables(0).Rows.Count = 0 Then
            Return False
        Else
            ' If several rows are marked principal, only the first returned is read.
            Return CBool(ds.Tables(0).Rows(0)("HoteRib_AutorisePrelev"))
        End If

    End Function

    ''' <summary>
    ''' Indique si l'eleve a (1) ou pas (0) un PASS
    ''' </summary>
    ''' <param name="_Hote_Id">ID de l'eleve</param>
    Public Shared Function IsCartePass(ByVal _Hote_Id As Int32) As Boolean
        Dim ds As New DataSet
        Dim sSql As String

        sSql = "SELECT Hote_Carte_Pass  "
        sSql &= " FROM TSF_Hote"
        sSql &= " WHERE Hote_Id = " & _Hote_Id

        ' Unlike the other checks, a query failure here returns False without showing a message.
        If Not BDD.ExecuteSelect(sSql, "Liste", ds) Then
            Return False
        Else
            If ds.Tables(0).Rows.Count = 0 Then
                Return False
            Else
                Return CBool(ds.Tables(0).Rows(0)("Hote_Carte_Pass"))
            End If
        End If

    End Function

    ''' <summary>
    ''' Indique si la carte donnee est une carte de remplacement enregistree
    ''' </summary>
    ''' <param name="_Carte">Id de la Carte</param>
    ''' <param name="bTicketRemplaceImprime">Récupère si l'on vérifie qu'un ticket de remplacement a été imprimé</param>
    ''' <remarks></remarks>
    Public Shared Function IsCarteRemplace(ByVal _Carte As Int32, Optional ByVal bTicketRemplaceImprime As Boolean = False) As Boolean
        Dim ds As New DataSet
        Dim sSql As String

        sSql = "SELECT CarteRemplace_Id "
        sSql &= "FROM TSF_CarteRemplace "
        sSql &= "WHERE CarteRemplace_Carte = " & _Carte

        ' Boolean.ToString gives "True" or "False" as the SQL literal. With the default False,
        ' only rows not yet printed match, and True matches only printed ones.
        sSql &= " AND CarteRemplace_Imprimee = " & bTicketRemplaceImprime.ToString()

        If Not BDD.ExecuteSelect(sSql, "Liste", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Else
            Return ds.Tables(0).Rows.Count > 0
        End If

    End Function

    ''' <summary>
    ''' Indique si la carte de remplacement donnee est valide
    ''' </summary>
    ''' <param name="_CarteRemplace_Carte">Id de la Carte de remplacement</param>
    ''' <param name="bTicketRemplaceImprime">Récupère si l'on vérifie qu'un ticket de remplacement imprimé</param>
    ''' <remarks></remarks>
    Public Shared Function IsCarteRemplaceValide(ByVal _CarteRemplace_Carte As Int32, Optional ByVal bTicketRemplaceImprime As Boolean = False) As Boolean
        Dim ds As New DataSet
        Dim sSql As String

        ' A row passes only if it is in today's date window and has the requested print flag, and
        ' then either it has never been used, or the same pupil has no unused card in that window
        ' and this row has the latest distribution date. So while any unused card is valid, every
        ' used card is refused, and ties on the latest distribution date let several rows pass.
        sSql = "  SELECT * "
        sSql &= " FROM TSF_CarteRemplace "
        sSql &= " WHERE CarteRemplace_Carte = " & _CarteRemplace_Carte
        ' The window uses Date.Today and not a day passed in, and both ends are inclusive.
        sSql &= "   AND CarteRemplace_DateDebut <= " & Conversion.Convert.ToDateBDD(Date.Today)
        sSql &= "   AND CarteRemplace_DateFin >= " & Conversion.Convert.ToDateBDD(Date.Today)
        sSql &= "   AND CarteRemplace_Imprimee = " & bTicketRemplaceImprime.ToString()
        ' Si il y a plusieurs cartes de remplacement valides pour un meme ppo on sélectionne la derniere distribuée
        sSql &= "   AND ( CarteRemplace_UtiliseAppli IS NULL"  ' Carte pas encore utilisée
        sSql &= "         OR"
        sSql &= "         ("  ' Cartes deja utilisées
        sSql &= "            NOT EXISTS (SELECT *"  ' Aucune carte n'a encore ete utilisee aujourd'hui
        sSql &= "                        FROM TSF_CarteRemplace CR2"
        sSql &= "                        WHERE CR2.CarteRemplace_UtiliseAppli IS NULL"
        sSql &= "                          AND CR2.Hote_Id = TSF_CarteRemplace.Hote_Id"
        sSql &= "                          AND CR2.CarteRemplace_DateDebut <= " & Conversion.Convert.ToDateBDD(Date.Today)
        sSql &= "                          AND CR2.CarteRemplace_DateFin >= " & Conversion.Convert.ToDateBDD(Date.Today)
        sSql &= "                          AND CR2.CarteRemplace_Imprimee = " & bTicketRemplaceImprime.ToString()
        sSql &= "                       )"
        sSql &= "            AND"
        sSql &= "            CarteRemplace_DateDistrib = (SELECT MAX(CR2.CarteRemplace_DateDistrib)"
        sSql &= "                                         FROM TSF_CarteRemplace CR2"
        sSql &= "                                         WHERE CR2.Hote_Id = TSF_CarteRemplace.Hote_Id"
        sSql &= "                                           AND CR2.CarteRemplace_DateDebut <= " & Conversion.Convert.ToDateBDD(Date.Today)
        sSql &= "                                           AND CR2.CarteRemplace_DateFin >= " & Conversion.Convert.ToDateBDD(Date.Today)
        sSql &= "                                           AND CR2.CarteRemplace_Imprimee = " & bTicketRemplaceImprime.ToString()
        sSql &= "                                        )"
        sSql &= "         )"
        sSql &= "       )"

        If Not BDD.ExecuteSelect(sSql, "Liste", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Else
            Return ds.Tables(0).Rows.Count > 0
        End If

    End Function

    ''' <summary>
    ''' Si la carte est enregistree dans l'application verifie si c'est une carte speciale
    ''' </summary>
    ''' <param name="_Carte">Num de la carte</param>
    ''' <returns>Fonction associee a la carte</returns>
    ''' <remarks></remarks>
    Public Shared Function IsCarteSpeciale(ByVal _Carte As Int32) As CarteSpeciale
        Dim ds As New DataSet
        Dim sSql As String

        sSql = "SELECT CarteSpecial_Fonction "
        sSql &= "FROM ZZZ_CarteSpecial "
        sSql &= "WHERE CarteSpecial_Carte = " & _Carte & " "

        If Not BDD.ExecuteSelect(sSql, "Liste", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return CarteSpeciale.AucuneFonction
        Else
            If ds.Tables(0).Rows.Count = 0 Then
                Return CarteSpeciale.AucuneFonction
            Else
                ' The stored integer becomes a CarteSpeciale without checking that it names a
                ' defined member.
                Return CInt(ds.Tables(0).Rows(0)("CarteSpecial_Fonction"))
            End If
        End If

    End Function

    ''' <summary>
    ''' Verifie si un eleve a une carte valide
    ''' </summary>
    ''' <param name="_Hote_Id">Clef primaire de la personne</param>
    ''' <param name="_Jour">Jour pour la verif</param>
    ''' <returns>Vrai si il a une carte valide pour la journee</returns>
    ''' <remarks></remarks>
    Public Shared Function IsCarteValide(ByVal _Hote_Id As Int32, ByVal _Jour As Date) As Boolean
        Dim ds As New DataSet
        Dim sSql As String

        sSql = "SELECT Hote_Carte_Expiration "
        sSql &= "FROM TSF_Hote "
        sSql &= "WHERE Hote_Id = " & _Hote_Id & " "

        If Not BDD.ExecuteSelect(sSql, "Liste", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' A null expiry becomes DateVide. The overload below treats a date equal to Nothing as "no
        ' expiry" and accepts the card.
        Return IsCarteValide(CDate(Conversion.Convert.SiDbNull(ds.Tables(0).Rows(0)("Hote_Carte_Expiration"), Conversion.Convert.RetourDbNull.DateVide)), _Jour)

    End Function

    Public Shared Function IsCarteValide(ByVal _Carte_Expiration As Date, ByVal _Jour As Date) As Boolean
        'Si date <> que la valeur nulle
        If Not _Carte_Expiration = Nothing Then
            ' Comparing against _Jour.Date keeps the card valid through its whole expiry day. For
            ' example, expiry on day D and _Jour at D 15:00 gives D < D, which is false, so the
            ' card is still valid.
            If _Carte_Expiration < _Jour.Date Then
                Return False
            Else
                Return True
            End If
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Determine si l'eleve est valide (pas bloque ni supprime ni cache)
    ''' </summary>
    ''' <param name="_Hote_Id">Id de la personne</param>
    ''' <returns>False si pas valide, True sinon</returns>
    ''' <remarks>Fait dans cette fonction au lieu de recuperer les valeurs dans l'objet TSF_Hote pour ne pas definir tous les champs de la table lorsque l'on aura besoin que de 1 champs (gain de place + perfs)</remarks>
    Public Shared Function IsFicheValide(ByVal _Hote_Id As Int32) As Boolean
        Dim ds As New DataSet
        Dim sSql As String

        sSql = "SELECT Hote_Fiche_Bloque, Hote_Supprime, Hote_Cache "
        sSql &= "FROM TSF_Hote "
        sSql &= "WHERE Hote_Id = " & _Hote_Id & " "

        If Not BDD.ExecuteSelect(sSql, "Liste", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Else

            ' Expects one row with all three flags non-null, since each CBool reads the column
            ' directly.
            Return IsFicheValide(CBool(ds.Tables(0).Rows(0)("Hote_Fiche_Bloque")), CBool(ds.Tables(0).Rows(0)("Hote_Supprime")), CBool(ds.Tables(0).Rows(0)("Hote_Cache")))

        End If

    End Function

    ''' <summary>
    ''' Determine si une fiche d'une personne est valide (pas bloque ni supprime ni cache)
    ''' </summary>
    ''' <param name="_Fiche_Bloque">Fiche bloquee ?</param>
    ''' <param name="_Supprime">Fiche supprimee ?</param>
    ''' <param name="_Cache">Existence cache de la fiche</param>
    ''' <returns>false si la fiche n'est pas valide</returns>
    ''' <remarks></remarks>
    Public Shared Function IsFicheValide(ByVal _Fiche_Bloque As Boolean, ByVal _Supprime As Boolean, ByVal _Cache As Boolean) As Boolean

        ' Any one of the three flags set is enough to refuse the record.
        If _Fiche_Bloque Or _
             _Supprime Or _
             _Cache Then

            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Indique si un eleve est en opposition actuellement ou si il y a une opposition de prevue dans le futur (mais pas ce jour)
    ''' </summary>
    ''' <param name="_Hote_Id">ID de l'eleve</param>
    ''' <param name="_Jour">Jour pour la verif periodique</param>
    ''' <param name="_bFutur">vrai si une opposition est prevue dans le futur</param>
    ''' <returns>Vrai si une opposition est trouvee ce jour, faux sinon</returns>
    ''' <remarks>Pas d'historique du comportement par date => Pas possible de voir si une personne etait en regle dans le passe, uniquement le statut du jour</remarks>
    Public Shared Function IsInOpposition(ByVal _Hote_Id As Int32, ByVal _Jour As Date, Optional ByRef _bFutur As Boolean = False) As Boolean
        Dim ds As New DataSet
        Dim sSql As String

        'Liste des opposition dont la date de debut est <= a la date du jour
        sSql = "SELECT Opposition_Id "
        sSql &= "FROM TSF_Opposition "
        sSql &= "WHERE Hote_Id = " & _Hote_Id & " "
        ' Both ends of the window are inclusive, and a null end keeps the opposition open
        ' indefinitely.
        sSql &= "AND Opposition_Debut <= " & Conversion.Convert.ToDateBDD(_Jour) & " "

        'Et dont la date de fin est >= a la date du jour OU est nulle (pas de date de fin => supposees valides pour toujours)
        sSql &= "AND (Opposition_Fin >= " & Conversion.Convert.ToDateBDD(_Jour) & " "
        sSql &= "OR Opposition_Fin IS Null) "

        If Not BDD.ExecuteSelect(sSql, "Liste", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            _bFutur = False
            Return False
        End If

        'Si opposition trouvee
        If ds.Tables(0).Rows.Count > 0 Then
            Return True
        Else
            ' _bFutur is both input and output. The caller sets it True to ask for the look-ahead
            ' query. It is left True only if a future opposition exists, and is left untouched
            ' when a current opposition is found.
            If _bFutur Then
                'Info spécifique à l'application gui est transmis en réponse
                'Pour voir si il y a une opposition a venir
                sSql = "SELECT Opposition_Id "
                sSql &= "FROM TSF_Opposition "
                sSql &= "WHERE Hote_Id = " & _Hote_Id & " "
                sSql &= "AND Opposition_Debut >= " & Conversion.Convert.ToDateBDD(_Jour) & " "
                If Not BDD.ExecuteSelect(sSql, "ListeFutur", ds) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    _bFutur = False
                    Return False
                End If

                ' Read by name, because Tables(0) is still the first query's "Liste" table in the
                ' same DataSet.
                If ds.Tables("ListeFutur").Rows.Count = 0 Then
                    _bFutur = False
                End If
            End If

            Return False
        End If

    End Function

    ''' <summary>
    ''' Indique si un eleve est en opposition actuellement suite à une raison donnée
    ''' </summary>
    ''' <param name="_Hote_Id">ID de l'eleve</param>
    ''' <param name="_Jour">Jour pour la verif periodique</param>
    ''' <param name="_Raison">Raison de l'opposition à vérifier</param>
    ''' <returns>Vrai si oui, faux sinon</returns>
    ''' <remarks></remarks>
    Public Shared Function IsInOpposition(ByVal _Hote_Id As Int32, ByVal _Jour As Date, ByVal _Raison As String) As Boolean
        Dim ds As New DataSet
        Dim sSql As String

        'Liste des opposition dont la date de debut est <= a la date du jour
        sSql = "  SELECT Opposition_Id "
        sSql &= " FROM TSF_Opposition "
        sSql &= " WHERE Hote_Id = " & _Hote_Id & " "
        sSql &= "   AND Opposition_Debut <= " & Conversion.Convert.ToDateBDD(_Jour) & " "

        'Et dont la date de fin est >= a la date du jour OU est nulle (pas de date de fin => supposees valides pour toujours)
        sSql &= "   AND (Opposition_Fin >= " & Conversion.Convert.ToDateBDD(_Jour) & " "
        sSql &= "     OR Opposition_Fin IS Null) "

        'Et dont la raison correspond à celle demandée
        sSql &= "  AND Opposition_Raison = " & Conversion.Convert.ToTxtBDD(_Raison)

        If Not BDD.ExecuteSelect(sSql, "Liste", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        'Si opposition trouvee
        If ds.Tables(0).Rows.Count > 0 Then
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Indique si un eleve est en opposition actuellement
    ''' </summary>
    ''' <param name="_Hote_Id">ID de l'eleve</param>
    ''' <param name="_Jour">Jour pour la verif periodique</param>
    ''' <param name="_Appli_Id">Numero de l'application demandant la verif</param>
    ''' <param name="_Usage">Numero de l'usage a verifier</param>
    ''' <param name="_NumBorne">Numero de la borne a verifier</param>
    ''' <param name="_Raison">Raison de l'opposition</param>
    ''' <returns>False si eleve PAS en opposition</returns>
    ''' <remarks>Pas d'historique du comportement par date => Pas possible de voir si une personne etait en regle dans le passe, uniquement le statut du jour</remarks>
    Public Shared Function IsInOpposition(ByVal _Hote_Id As Int32, ByVal _Jour As Date, _
                                          ByVal _Appli_Id As Appli, ByVal _Usage As Usage, ByVal _NumBorne As Int32, _
                                          ByRef _Raison As String) As Boolean


        Dim ds As New DataSet
        Dim sSql As String

        'Liste des opposition dont la date de debut est <= a la date du jour
        sSql = "SELECT Opposition_Borne, Opposition_Debut, Opposition_Fin, Opposition_Raison "
        sSql &= "FROM TSF_Opposition "
        sSql &= "WHERE Hote_Id = " & _Hote_Id & " "

        ' An opposition recorded for Usage.Tous applies to every usage of that application.
        sSql &= "	AND Appli_Id = " & _Appli_Id & " "
        sSql &= "	AND (Opposition_Usage = " & _Usage & " "
        sSql &= "		OR Opposition_Usage = " & Usage.Tous & ") "

        sSql &= "	AND Opposition_Debut <= " & Conversion.Convert.ToDateBDD(_Jour) & " "

        'Et dont la date de fin est >= a la date du jour OU est nulle (pas de date de fin => supposees valides pour toujours)
        sSql &= "	AND (Opposition_Fin >= " & Conversion.Convert.ToDateBDD(_Jour) & " "
        sSql &= "		OR Opposition_Fin IS Null) "

        If Not BDD.ExecuteSelect(sSql, "Liste", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        'Si opposition trouvee
        If ds.Tables(0).Rows.Count > 0 Then
            ' The first matching row wins and only its text goes to the report and to _Raison. The
            ' query has no ORDER BY, so which of several matching oppositions is reported is not
            ' fixed.
            For Each dr As DataRow In ds.Tables(0).Rows
                Dim texte As String
                If IsDBNull(dr("Opposition_Fin")) Then
                    ' Dates are formatted with their default string form, so the text follows the
                    ' machine's culture.
                    texte = " (" & rmErreur.GetString("OppositionKo_Apartir") & " " & dr("Opposition_Debut") & " )"
                Else
                    texte = " (" & rmErreur.GetString("OppositionKo_du") & " " & dr("Opposition_Debut") & " " & rmErreur.GetString("OppositionKo_au") & " " & dr("Opposition_Fin") & " )"
                End If
                ' Opposition_Borne is read two ways. For door access it is one terminal number,
                ' matched against _NumBorne or the Usage.Tous value. For the other applications it
                ' is a bit set tested at position _NumBorne, and 0 covers every terminal.
                If _Appli_Id = Appli.Acces Then
                    If dr("Opposition_Borne") = _NumBorne OrElse dr("Opposition_Borne") = Usage.Tous Then
                        Rapport.Add(rmAnomalie.GetString(Anomalie.OppositionKo) & texte, Color.Red)
                        _Raison = dr("Opposition_Raison") & texte
                        Return True
                    End If
                ElseIf Not _Appli_Id = Appli.Acces Then
                    If Conversion.Convert.IsBitTrue(dr("Opposition_Borne"), _NumBorne) _
                      Or dr("Opposition_Borne") = 0 Then
                        Rapport.Add(rmAnomalie.GetString(Anomalie.OppositionKo) & texte, Color.Red)
                        _Raison = dr("Opposition_Raison") & texte
                        Return True
                    End If
                End If
            Next
        End If

        Return False

    End Function

    Public Shared Function IsInOpposition(ByVal _Hote_Id As Int32, ByVal _Jour As Date, ByVal _Appli_Id As Appli, ByVal _Usage As Usage, ByVal _NumBorne As Int32) As Boolean
        ' String.Empty is passed ByRef through a temporary, so the reason text is discarded.
        Return IsInOpposition(_Hote_Id, _Jour, _Appli_Id, _Usage, _NumBorne, String.Empty)
    End Function

    ''' <summary>
    ''' Verifie si un jour est un jour d'ecole sur ou non un etab
    ''' </summary>
    ''' <param name="_Etab_Id">Num de l'etablissement (0 = tous les etab)</param>
    ''' <param name="_Jour">Date</param>
    ''' <returns>Vrai si c'est un jour d'ecole (ouvre et pas vacances), faux sinon</returns>
    ''' <remarks></remarks>
    Public Shared Function IsJourEcole(ByVal _Etab_Id As Int32, ByVal _Jour As Date) As Boolean

        ' And does not short-circuit, so the holiday check, and its query, runs even on a
        ' non-working day.
        Return IsJourOuvre(_Etab_Id, _Jour) And Not IsJourVacances(_Etab_Id, _Jour)

    End Function

    ''' <summary>
    ''' Verifie si un jour est un jour ouvre sur ou non un etab
    ''' </summary>
    ''' <param name="_Etab_Id">Num de l'etablissement</param>
    ''' <param name="_Jour">Date</param>
    ''' <returns>Vrai si c'est un jour ouvre</returns>
    ''' <remarks></remarks>
    Public Shared Function IsJourOuvre(ByVal _Etab_Id As Int32, ByVal _Jour As Date) As Boolean

        ' 0 means the first configured establishment with Id 1 to 99, and Ids above 99 are never
        ' chosen. If none is configured, the Id stays 0 and the lookup below needs a key 0.
        If _Etab_Id = 0 Then
            For i As Int32 = 1 To 99
                If ListEtabConfig.ContainsKey(i) Then
                    _Etab_Id = i
                    Exit For
                End If
            Next
        End If

        ' DayOfWeek runs from Sunday = 0, so the tested position is 1 to 7 with Sunday first. For
        ' example, Wednesday (3) is tested at position 4.
        Return Conversion.Convert.IsBitTrue(ListEtabConfig(_Etab_Id).EtabConfig_J_Ouvres, (CInt(_Jour.DayOfWeek) + 1))

    End Function

    ''' <summary>
    ''' Indique si un jour tombe sur des vacances
    ''' </summary>
    ''' <param name="_Etab_Id">Id de l'etablissement</param>
    ''' <param name="_Jour">Jour a verifier</param>
    ''' <returns>Vrai si pas de cours pour cause de vacances (rien vu sur le cd), sinon faux</returns>
    ''' <remarks></remarks>
    Public Shared Function IsJourVacances(ByVal _Etab_Id As Int32, ByVal _Jour As Date) As Boolean

        Dim ds As New DataSet
        Dim sSql As String

        ' Same rule as in IsJourOuvre: 0 is replaced by the lowest configured Id from 1 to 99.
        If _Etab_Id = 0 Then
            For i As Int32 = 1 To 99
                If ListEtabConfig.ContainsKey(i) Then
                    _Etab_Id = i
                    Exit For
                End If
            Next
        End If

        ' A day counts as holiday only when a TSF_Vacances row starts on exactly that date, and
        ' the rows are not filtered by establishment. With the option on and no row found, the If
        ' falls through and the function returns the Boolean default, False.
        If ListEtabConfig(_Etab_Id).EtabConfig_Look_Vacances Then
            sSql = "SELECT * "
            sSql &= "FROM TSF_Vacances "
            sSql &= "WHERE Vacances_Debut = " & Conversion.Convert.ToDateBDD(_Jour) & " "

            If Not BDD.ExecuteSelect(sSql, "Liste", ds) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            If ds.Tables(0).Rows.Count > 0 Then
                Return True
            End If

        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Récupère si le client utilise un paiement internet pour au moins un établissement
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function IsPaiementInternetActif() As Boolean
        ' Any one establishment with a non-empty login and password that allows payment or booking
        ' makes this True. A missing configuration list gives False.
        If ListEtabConfig IsNot Nothing Then
            For Each etabConfig As TSF_EtabConfig In ListEtabConfig.Values
                If etabConfig.EtabEspaceNum_Login <> "" AndAlso etabConfig.EtabEspaceNum_Pwd <> "" Then
                    If etabConfig.EtabEspaceNum_AutorisePaiement OrElse etabConfig.EtabEspaceNum_AuroriseReserv Then
                        Return True
                    End If
                End If
            Next
        End If
        Return False
    End Function

    ''' <summary>
    ''' Teste si on est sur le reseau Teambox de production, en testant l'IP et la base de registre
    ''' </summary>
    ''' <returns>True si on est dans le reseau Teambox de production</returns>
    ''' <remarks></remarks>
    Public Shared Function IsIpTeamBoxVelreliaProd(ByVal sIpTeamBox As String) As Boolean
        ' Stays False when the address is Nothing. Otherwise both the fixed address prefix and the
        ' registry value under the current user's hive must be present, and GetValue returns
        ' Nothing when that value is absent.
        Dim bIsIpTeamBoxVelreliaProd As Boolean
        If sIpTeamBox IsNot Nothing Then
            bIsIpTeamBoxVelreliaProd = sIpTeamBox.Length > 0 AndAlso
                                   sIpTeamBox.StartsWith("192.168.71.")
            bIsIpTeamBoxVelreliaProd = bIsIpTeamBoxVelreliaProd AndAlso
                                   My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\LorbeVo\Groupe",
                                   "VELRELIA",
                                   Nothing) IsNot Nothing
        End If
        Return bIsIpTeamBoxVelreliaProd
    End Function

    ''' <summary>
    ''' Indique si la machine ou le programme est cense s'executer est un poste de developpement
    ''' </summary>
    ''' <returns>Vrai ou faux</returns>
    Public Shared Function IsPcDeveloppement() As Boolean
        Return IsPcDeveloppement(My.Computer.Name)
    End Function

    Public Shared Function IsPcDeveloppement(ByVal sPcName As String) As Boolean
        ' Upper-casing makes the name match case-insensitive against the fixed list.
        Select Case sPcName.ToUpper
            Case "PC_DEV01", _
                 "PC_DEV01B", _
                 "PC_DEV02", _
                 "PC_DEV02B", _
                 "PC_DEV03", _
                 "PC_DEV03B", _
                 "PC_DEV04"
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Determine si on se trouve sur un poste serveur
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function IsPcServeur() As Boolean
        Dim ds As New DataSet
        Dim sPc As String = Conversion.Convert.GetComputerName("")
        Dim sSql As String = "SELECT Pc_Nom FROM ZZZ_Pc WHERE Pc_Serveur = True AND Pc_Nom = " & Conversion.Convert.ToTxtBDD(sPc)

        ' A query failure reads as "not a server", with no message.
        If Not BDD.ExecuteSelect(sSql, "pc", ds) Then Return False

        Return ds.Tables(0).Rows.Count > 0
    End Function

    ''' <summary>
    ''' Indique si un eleve est present au moins un jour ouvre de cours pendant les vacances
    ''' </summary>
    ''' <param name="_Hote_Id">Id de l'eleve a verifier</param>
    ''' <param name="_Jour">Date du jour de la verif</param>
    ''' <returns>Vrai si on peut acceder, Faux sinon</returns>
    ''' <remarks></remarks>
    Public Shared Function IsPresent(ByVal _Hote_Id As Int32, ByVal _Jour As Date) As Boolean
        ' Both the holiday and working-day checks are switched on.
        Return IsPresent(_Hote_Id, _Jour, True, True)
    End Function

    ''' <summary>
    ''' Indique si un eleve est present au moins un jour ouvre de cours pendant les vacances
    ''' </summary>
    ''' <param name="_Hote_Id">Id de l'eleve a verifier</param>
    ''' <param name="_Etab_Id">Numero d'etab</param>
    ''' <param name="_Jour">Date du jour de la verif</param>
    ''' <returns>Vrai si on peut acceder, Faux sinon</returns>
    ''' <remarks></remarks>
    Public Shared Function IsPresent(ByVal _Hote_Id As Int32, ByVal _Etab_Id As Int32, ByVal _Jour As Date) As Boolean
        ' All three flags are forwarded as True.
        Return IsPresent(_Hote_Id, _Etab_Id, _Jour, True, True, True)
    End Function

    Public Shared Function IsPresent(ByVal _Hote_Id As Int32, ByVal _Jour As Date, ByVal _Vacances As Boolean, ByVal _JoursOuvres As Boolean) As Boolean
        Dim ds As New DataSet
        Dim sSql As String
        Dim datSortie As Date

        sSql = "SELECT Etab_Id, Hote_Date_Sortie "
        sSql &= "FROM TSF_Hote "
        sSql &= "WHERE Hote_Id = " & _Hote_Id & " "

        ' On failure the message is shown and the function falls out without a Return, giving
        ' False.
        If Not BDD.ExecuteSelect(sSql, "Liste", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' A null leaving date becomes DateVide before it is passed on with the record's own
            ' establishment.
            datSortie = CDate(Conversion.Convert.SiDbNull(ds.Tables(0).Rows(0)("Hote_Date_Sortie"), Conversion.Convert.RetourDbNull.DateVide))
            Return IsPresent(_Hote_Id, datSortie, CInt(ds.Tables(0).Rows(0)("Etab_Id")), _Jour, _Vacances, _JoursOuvres, True)
        End If

    End Function

#End Region

End Class
