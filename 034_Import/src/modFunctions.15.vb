Imports VELRELIA.Global
Imports VELRELIA.Conversion.Convert


Partial Module modFunctions

#Region "Database"

#Region "IHM"

#Region "Bourse"

    ''' <summary>Création ou mise à jour des bourses d'un hôte</summary>
    ''' <param name="Hote_Id">Hôte concerné</param>
    ''' <param name="dr">Ligne du tableau associée à l'hôte</param>
    ''' <param name="bCreanceModifiee">Variable pouvant être modifié et indiquant si des données 
    ''' de la table ELRETRA_Creance ont été modifiées</param>
    ''' <param name="sDetailBourse">Variable pouvant être modifié et indiquant la bourse qui a été installée</param>
    ''' <returns>Indique si cela s'est bien passé ou pas</returns>
    Private Function InsertOrUpdate_Bourse(ByVal Hote_Id As Integer, ByVal dr As DataRow, _
         ByRef bCreanceModifiee As Boolean, ByRef sDetailBourse As String) As Boolean

        ' Applies a Part grant (lycée, levels 5-9, fixed value 1) or a Taux grant (collège, levels
        ' 1-4, value from Bourse_NbTaux) to the host's record for oImport.BoursePeriode. False
        ' means abort. True covers both success and a skipped host.
        Dim Bourse_Id As Integer
        Dim bPartBourse As Boolean
        Dim Creance_Id As Integer
        Dim Niveau_Id As Integer
        Dim sSQL As String = ""
        Dim ds As New DataSet
        Dim ValeurBourse As Integer

        'Vérifications des données
        If (oImport._dtImportFinal.Columns.Contains("Bourse_Taux") = True _
                AndAlso oImport._dtImportFinal.Columns.Contains("Bourse_NbTaux") = False) _
                OrElse _
           (oImport._dtImportFinal.Columns.Contains("Bourse_Taux") = False _
                AndAlso oImport._dtImportFinal.Columns.Contains("Bourse_NbTaux") = True) Then
            ' Bourse_Taux and Bourse_NbTaux columns must be imported together or not at all.
            MessageBox.Show("Les colonnes de Bourse de Collège doivent avoir " & _
                "le nom ET le taux de remplis", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Variables.Rapport.Add(dr("Hote_EleNom") & " " & dr("Hote_ElePre") & " : Nom de la bourse ou valeur du taux non renseigné", Color.Red)
            Variables.Rapport.Add("ABANDON", Color.Red)
            Return False
        End If
        If oImport._dtImportFinal.Columns.Contains("Bourse_Taux") = True _
                AndAlso oImport._dtImportFinal.Columns.Contains("Bourse_NbTaux") = True Then
            ' On each row both values must be filled or both empty.
            If (dr("Bourse_Taux").ToString.Trim.Length = 0 AndAlso dr("Bourse_NbTaux").ToString.Trim.Length <> 0) _
                        OrElse _
                   (dr("Bourse_Taux").ToString.Trim.Length <> 0 AndAlso dr("Bourse_NbTaux").ToString.Trim.Length = 0) Then
                MessageBox.Show("Les colonnes de Bourse de Collège doivent avoir " & _
                    "le nom ET le taux de remplis", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Variables.Rapport.Add(dr("Hote_EleNom") & " " & dr("Hote_ElePre") & " : Nom de la bourse ou valeur du taux non renseigné", Color.Red)
                Variables.Rapport.Add("ABANDON", Color.Red)
                Return False
            End If
        End If
        If oImport._dtImportFinal.Columns.Contains("Bourse_Part") AndAlso _
                    oImport._dtImportFinal.Columns.Contains("Bourse_Taux") AndAlso _
                        dr("Bourse_Part").ToString.Trim.Length > 0 AndAlso dr("Bourse_Taux").ToString.Trim.Length > 0 Then
            ' Part and Taux are exclusive on a row. Because of this check, at most one of the two
            ' blocks below sets Bourse_Id.
            MessageBox.Show("La bourse ne peut être de Collège ET de Lycée. Une seule bourse est autorisée à la fois", _
                    Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Variables.Rapport.Add(dr("Hote_EleNom") & " " & dr("Hote_ElePre") & " : Bourse de Lycée + Bourse de Collège non compatibles", Color.Red)
            Variables.Rapport.Add("ABANDON", Color.Red)
            Return False
        End If

        'Récupération des informations
        sSQL = "  SELECT Creance_Id, Niveau_Id, Hote_Supprime, Hote_Cache, Hote_Fiche_Bloque "
        sSQL &= " FROM ELRETRA_Creance "
        sSQL &= "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = ELRETRA_Creance.Hote_Id "
        sSQL &= " WHERE ELRETRA_Creance.Hote_Id = " & Hote_Id
        sSQL &= "   AND Periode_Id = " & oImport.BoursePeriode
        sSQL &= "   AND ELRETRA_Creance.Etab_Id = " & oImport.Etab
        ' Only the first row is used. Its absence means no ELRETRA_Creance record exists for this
        ' host, period and establishment.
        If Variables.BDD.ExecuteSelect(sSQL, "Creance", ds, False) = False Then Return False

        'Traitement
        Bourse_Id = -1
        ' Bourse_Id -1 means no grant. If a record exists, AppliquerBourse is still called with -1
        ' and 0, and the detail becomes 'Aucune Bourse'.
        ValeurBourse = 0
        bPartBourse = True
        Creance_Id = -1
        Niveau_Id = -1
        If ds.Tables("Creance").Rows.Count > 0 Then
            Creance_Id = ds.Tables("Creance").Rows(0)("Creance_Id")
            Niveau_Id = ds.Tables("Creance").Rows(0)("Niveau_Id")
        End If

        'Si l'hôte est supprimé
        If ds.Tables("Creance").Rows.Count > 0 AndAlso _
                    ds.Tables("Creance").Rows(0)("Hote_Supprime") = True Then
            ' Deleted, blocked and hidden records are reported in red but return True, so the
            ' import goes on with the next host.
            Variables.Rapport.Add(dr("Hote_EleNom") & " " & dr("Hote_ElePre") & " : Bourse non récupérée car fiche supprimée", Color.Red)
            Return True
        End If

        'Si la fiche de l'hôte est bloquée
        If ds.Tables("Creance").Rows.Count > 0 AndAlso _
                    ds.Tables("Creance").Rows(0)("Hote_Fiche_Bloque") = True Then
            Variables.Rapport.Add(dr("Hote_EleNom") & " " & dr("Hote_ElePre") & " : Bourse non récupérée car fiche bloquée", Color.Red)
            Return True
        End If

        'Si l'hôte est caché, la bourse n'est pas récupérée
        If ds.Tables("Creance").Rows.Count > 0 AndAlso _
                    ds.Tables("Creance").Rows(0)("Hote_Cache") = True Then
            Variables.Rapport.Add(dr("Hote_EleNom") & " " & dr("Hote_ElePre") & " : Bourse non récupérée car fiche cachée", Color.Red)
            Return True
        End If

        If oImport._dtImportFinal.Columns.Contains("Bourse_Part") AndAlso _
                dr("Bourse_Part").ToString.Trim.Length > 0 Then
            bPartBourse = True
            Bourse_Id = CInt(dr("Bourse_Part"))
            ' A Part grant always carries the value 1.
            ValeurBourse = 1
        End If
        If oImport._dtImportFinal.Columns.Contains("Bourse_Taux") AndAlso _
                dr("Bourse_Taux").ToString.Trim.Length > 0 Then
            If Not IsNumeric(dr("Bourse_NbTaux")) Then
                MessageBox.Show("La colonne du taux de bourse ne contient pas un entier", _
                   Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Variables.Rapport.Add(dr("Hote_EleNom") & " " & dr("Hote_ElePre") & " : '" & dr("Bourse_NbTaux") & "' n'est pas un taux de bourse valide", Color.Red)
                Variables.Rapport.Add("ABANDON", Color.Red)
                Return False
            Else
                bPartBourse = False
                Bourse_Id = CInt(dr("Bourse_Taux"))
                ValeurBourse = CInt(dr("Bourse_NbTaux"))
            End If
        End If

        ' A grant needs an existing record. Without a record and without a grant, nothing is
        ' written and both ByRef values are left untouched.
        If Creance_Id = -1 AndAlso Bourse_Id <> -1 Then
            MessageBox.Show("L'application de la bourse ne peut avoir lieu car la fiche Droits Constatés n'existe pas", _
                   Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Variables.Rapport.Add(dr("Hote_EleNom") & " " & dr("Hote_ElePre") & " : Fiche Droits Constatés non initialisée", Color.Red)
            Variables.Rapport.Add("ABANDON", Color.Red)
            Return False
        End If

        If Creance_Id <> -1 Then
            sDetailBourse = "'Aucune Bourse'"
            If Bourse_Id <> -1 Then
                If bPartBourse = True Then
                    'Bourse sur les partenaires
                    'Vérification que l'hôte est bien en lycée pour les bourses de lycée (niveaux 5 à 9)
                    If Niveau_Id < 5 OrElse Niveau_Id > 9 Then
                        MessageBox.Show("Une bourse de type Part ne peut être attribuée à un hôte qui n'est pas dans une classe de lycée", _
                            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Variables.Rapport.Add(dr("Hote_EleNom") & " " & dr("Hote_ElePre") & " : Impossible d'appliquer une bourse de lycée pour un hôte qui n'est pas dans une classe de lycée", Color.Red)
                        Variables.Rapport.Add("ABANDON", Color.Red)
                        Return False
                    End If
                Else
                    'Bourse sur les taux
                    'Vérification que l'hôte est bien en collège pour les bourses sur taux (niveaux 1 à 4)
                    If Niveau_Id < 1 OrElse Niveau_Id > 4 Then
                        MessageBox.Show("Une bourse de type Taux ne peut être attribuée à un hôte qui n'est pas dans une classe de collège", _
                            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Variables.Rapport.Add(dr("Hote_EleNom") & " " & dr("Hote_ElePre") & " : Impossible d'appliquer une bourse de collège pour un hôte qui n'est pas dans une classe de collège", Color.Red)
                        Variables.Rapport.Add("ABANDON", Color.Red)
                        Return False
                    End If
                End If
                Dim dsTmp As New DataSet
                sSQL = "  SELECT Bourse_Lib "
                sSQL &= " FROM ELRETRA_Bourse "
                sSQL &= " WHERE Bourse_Id = " & Bourse_Id
                If Variables.BDD.ExecuteSelect(sSQL, "Bourse_Lib", dsTmp, False) = False Then
                    Variables.Rapport.Add(dr("Hote_EleNom") & " " & dr("Hote_ElePre") & " : Erreur de récupération du libellé de la bourse à appliquer", Color.Red)
                    Variables.Rapport.Add("ABANDON", Color.Red)
                    Return False
                End If
                ' Rows(0) expects Bourse_Id to exist in ELRETRA_Bourse. Example results: "'Lib' (1
                ' parts)" or "'Lib' (Taux 3)".
                sDetailBourse = "'" & dsTmp.Tables("Bourse_Lib").Rows(0)("Bourse_Lib") & "' (" & CStr(IIf(bPartBourse = True, ValeurBourse & " parts", "Taux " & ValeurBourse)) & ")"
            End If
            'Application de la bourse
            If ELRETRA.AppliquerBourse(Creance_Id, Hote_Id, oImport.BoursePeriode, Bourse_Id, ValeurBourse) = False Then
                Variables.Rapport.Add(dr("Hote_EleNom") & " " & dr("Hote_ElePre") & " : Erreur lors de l'attribution de la bourse", Color.Red)
                Variables.Rapport.Add("ABANDON", Color.Red)
                Return False
            End If
            ' Only set to True, never reset to False, so the caller's value accumulates over
            ' hosts.
            bCreanceModifiee = True
        End If

        Return True
    End Function

#End Region

#Region "Groupe"

    ''' <summary>Association d'un hôte à un groupe, le groupe étant créé s'il n'existe pas</summary>
    ''' <param name="groupeLib">Libellé du groupe associé à l'hôte</param>
    ''' <param name="hoteId">Id de l'hôte à associer</param>
    ''' <returns>Indique si cela s'est bien passé ou pas</returns>
    Private Function InsertOrUpdate_Groupe(ByVal groupeLib As String, ByVal hoteId As Integer) As Boolean
        ' Every existing group link is removed first. The host ends with at most one group, and an
        ' empty label leaves it with none.
        Dim sSQL As String

        'Supprimer les groupes existants pour l'hôte
        sSQL = "  DELETE FROM TSF_GroupeHote "
        sSQL &= " WHERE Hote_Id = " & hoteId
        If Variables.BDD.ExecuteDelete(sSQL, False) = False Then Return False

        'Assigner des groupes à l'hote
        'S'il y a un libellé
        If Not IsDBNull(groupeLib) AndAlso groupeLib.Length > 0 Then
            Dim ds As New DataSet
            Dim groupeId As Integer = 0

            'Récupérer le groupe si le groupe existe la (casse n'est pas prise en compte)
            sSQL = " SELECT Groupe_Id, Groupe_Lib FROM TSF_Groupe "
            ' Matching ignores case. The first row is used if several labels differ only by case.
            sSQL &= " WHERE Upper(Groupe_Lib) = " & ToTxtBDD(groupeLib.ToUpper)
            If Variables.BDD.ExecuteSelect(sSQL, "groupe", ds, False) = False Then Return False
            If ds.Tables(0).Rows.Count > 0 Then
                groupeId = CInt(ds.Tables(0).Rows(0)("Groupe_Id"))
            Else
                'sinon on insert le groupe
                'Récup d'un ID libre
                If Variables.BDD.ExecuteStoredProcedure("SELECT NextId('TSF_Groupe')", ds, False) = False Then Return False
                ' The id comes from NextId before the insert, so the same id can be used for the
                ' link below.
                groupeId = CInt(ds.Tables(0).Rows(0)(0))
                'Insertion du nouveau groupe avec l'identifiant déterminé
                sSQL = " INSERT INTO TSF_Groupe "
                sSQL &= " (Groupe_Id, Groupe_Lib"
                sSQL &= " ) VALUES ("
                sSQL &= groupeId & ","
                ' A new group keeps the label's original case.
                sSQL &= ToTxtBDD(groupeLib)
                sSQL &= ")"
                If Variables.BDD.ExecuteInsert(sSQL, False) = False Then Return False
            End If

            'Faire l'association du groupe à l'hote
            sSQL = " INSERT INTO TSF_GroupeHote "
            sSQL &= " (Hote_Id, Groupe_Id"
            sSQL &= " ) VALUES ("
            sSQL &= hoteId & ","
            sSQL &= groupeId
            sSQL &= ")"
            If Variables.BDD.ExecuteInsert(sSQL, False) = False Then Return False

        End If

        Return True
    End Function

#End Region

#Region "Opposition"

    ''' <summary>Création ou mise à jour des oppositions d'un hôte</summary>
    ''' <param name="Hote_Id">Hôte concerné</param>
    ''' <param name="dr">Ligne du tableau associée à l'hôte</param>
    ''' <returns>Indique si cela s'est bien passé ou pas</returns>
    Private Function InsertOrUpdate_Opposition(ByVal Hote_Id As Integer, ByVal dr As DataRow, _
                ByRef bOppositionVraimentAjoutee As Boolean) As Boolean
        Dim sSQL As String = ""
        ' Defaults are a whole-day ban starting today with no end. Nothing for a Date is its
        ' minimum value, and comparing with it is how "no end date" is tested below.
        Dim date_Debut As Date = Now.Date
        Dim date_Fin As Date = Nothing
        ' Only Hour and Minute of the time values are compared. Their date part is never used.
        Dim heure_Debut As Date = CDate("00:00")
        Dim heure_Fin As Date = CDate("23:59")
        Dim Raison As String = ""
        Dim borne As Integer = -1

        If oImport._dtImportFinal.Columns.Contains("Opposition_Debut") AndAlso _
                dr("Opposition_Debut").ToString.Trim.Length > 0 Then
            date_Debut = CDate(dr("Opposition_Debut"))
        End If
        ' If the column is present but empty, the ban stays open-ended (Nothing). If the column is
        ' absent, the ban lasts one day, the start date.
        If oImport._dtImportFinal.Columns.Contains("Opposition_Fin") Then
            If dr("Opposition_Fin").ToString.Trim.Length > 0 Then
                'Il faut faire cette estimation si on a du importer une date de 
                'fin et si elle est aucune
                date_Fin = CDate(dr("Opposition_Fin"))
            End If
        Else
            'Il faut faire cette estimation si on a pas voulu importer une 
            'date de fin
            date_Fin = date_Debut
        End If
        If oImport._dtImportFinal.Columns.Contains("Opposition_HeureDebut") AndAlso _
                dr("Opposition_HeureDebut").ToString.Trim.Length > 0 Then
            heure_Debut = CDate(dr("Opposition_HeureDebut"))
        End If
        If oImport._dtImportFinal.Columns.Contains("Opposition_HeureFin") AndAlso _
                dr("Opposition_HeureFin").ToString.Trim.Length > 0 Then
            heure_Fin = CDate(dr("Opposition_HeureFin"))
        End If
        If oImport._dtImportFinal.Columns.Contains("Opposition_Raison") Then
            Raison = dr("Opposition_Raison")
        End If
        If oImport._dtImportFinal.Columns.Contains("Opposition_Borne") Then
            borne = dr("Opposition_Borne")
        End If

        '##########################################################################################################'
        '##########################################################################################################'
        '##########################################################################################################'
        'Vérifier si l'opposition doit vraiment être ajoutée ou pas en fonction de tests sur les dates
        '                                                    --------
        'Pas besoin de vérifier la tranche horaire qui ne traverse pas minuit, puisque c'est impossible 
        'd'avoir des oppositions avec des tranches horaires temporaires en heures sans qu'il y ait des 
        'dates, ou alors ces dates alors elles sont affectées.

        'Est-ce une opposition avec des dates affectées
        If date_Fin <> Nothing Then
            'S'il y a une date de fin, l'opposition commence plus tard que la fin de l'opposition
            If date_Fin < date_Debut Then
                ' Reversed ranges are skipped silently, returning True with
                ' bOppositionVraimentAjoutee untouched. The import of other rows goes on.
                Return True
            ElseIf date_Fin.Date = date_Debut.Date Then
                ' On a single day the end time must not precede the start time, e.g. 14:00 to
                ' 09:30 is skipped.
                If (heure_Fin.Hour < heure_Debut.Hour OrElse _
                       (heure_Fin.Hour = heure_Debut.Hour AndAlso heure_Fin.Minute < heure_Debut.Minute)) Then
                    Return True
                End If
            End If
        End If

        'Vérifier la franchise ou non de la plage horaire
        '-----------------------------------------------------------------------------------
        '1/ Cas d'une plage horaire qui chevauche minuit
        '2/ Cas d'une plage horaire temporaire dont l'heure de début se situe avant minuit et l'heure 
        '   de fin est après minuit
        If oImport.OppositionTrancheComplete = True Then
            'Traitement des heures
            If (heure_Debut.Hour > oImport.OppositionHeureDebut.Hour OrElse _
               (heure_Debut.Hour = oImport.OppositionHeureDebut.Hour AndAlso heure_Debut.Minute > oImport.OppositionHeureDebut.Minute)) Then
                ' In full-slot mode the first day counts only if the ban starts no later than the
                ' slot start. With a slot of 11:30-13:30, a ban starting at 12:00 on the 10th
                ' therefore begins on the 11th.
                date_Debut = date_Debut.AddDays(1)
            End If
            If (heure_Fin.Hour < oImport.OppositionHeureFin.Hour OrElse _
               (heure_Fin.Hour = oImport.OppositionHeureFin.Hour AndAlso heure_Fin.Minute < oImport.OppositionHeureFin.Minute)) Then
                'Vérifier qu'il y a une date de fin pour l'opposition. Si elle est temporaire, on ne la traite pas en dur
                If date_Fin <> Nothing Then
                    ' In full-slot mode the last day counts only if the ban ends no earlier than
                    ' the slot end. With a slot ending at 13:30, a ban ending at 13:00 on the 15th
                    ' stops on the 14th. An open-ended ban (date_Fin = Nothing) is left open.
                    date_Fin = date_Fin.AddDays(-1)
                End If
            End If
        Else
            'Traitement des heures
            If (heure_Debut.Hour > oImport.OppositionHeureFin.Hour OrElse _
               (heure_Debut.Hour = oImport.OppositionHeureFin.Hour AndAlso heure_Debut.Minute > oImport.OppositionHeureFin.Minute)) Then
                ' In partial mode a day still counts if the ban starts before the slot ends. With
                ' a slot of 11:30-13:30, a 12:00 start keeps its day, while 14:00 moves to the
                ' next day.
                date_Debut = date_Debut.AddDays(1)
            End If
            If (heure_Fin.Hour < oImport.OppositionHeureDebut.Hour OrElse _
               (heure_Fin.Hour = oImport.OppositionHeureDebut.Hour AndAlso heure_Fin.Minute < oImport.OppositionHeureDebut.Minute)) Then
                'Vérifier qu'il y a une date de fin pour l'opposition. Si elle est temporaire, on ne la traite pas en dur
                If date_Fin <> Nothing Then
                    ' In partial mode the last day counts if the ban ends after the slot starts.
                    ' With a slot starting at 11:30, an 11:00 end moves the end back one day.
                    date_Fin = date_Fin.AddDays(-1)
                End If
            End If
        End If

        'Vérifier si les dates répondent aux règles précédemment définies
        'Cas d'une opposition dont la date commence avant aujourd'hui et se termine aujourd'hui ou après aujourd'hui
        'Cas de tous les autres types d'oppositionc semblent marcher en faisant ce traitement
        If date_Fin <> Nothing Then
            'S'il y a une date de fin, l'opposition commence plus tard que la fin de l'opposition ou se termine
            'avant aujourd'hui
            If date_Fin < Now.Date OrElse _
               date_Fin < date_Debut Then
                ' After the shift, a one-day ban that misses the slot has its end before its start
                ' and is dropped here. Bans already ended before today are dropped too. Both
                ' return True without inserting.
                Return True
            End If
        End If
        '##########################################################################################################'
        '##########################################################################################################'
        '##########################################################################################################'

        'Vérification des données si on a sélectionné le mode import opposition sur le jour
        If oImport.OppositionQueOppositionsDuJour = True Then
            ' Day-only mode skips bans starting after today. Every other ban, even an open-ended
            ' one, is cut down to today only.
            If date_Debut > Now.Date Then
                Return True
            Else
                date_Debut = Now.Date
                date_Fin = Now.Date
            End If
        End If

        Dim ds As New DataSet
        sSQL = "  SELECT Opposition_Id "
        sSQL &= " FROM TSF_Opposition "
        ' A ban is a duplicate only when host, Opposition_Generer_Par 2 (the value this routine
        ' writes), usage, application, start date and end date all match exactly. Open-ended bans
        ' are matched with IS NULL, because "= Null" never matches.
        sSQL &= " WHERE Hote_Id = " & dr("Hote_Id")
        sSQL &= "   AND Opposition_Generer_Par = " & 2
        sSQL &= "   AND Opposition_Usage = " & oImport.OppositionUsage
        sSQL &= "   AND Appli_Id = " & CInt(oImport.OppositionAppli)
        sSQL &= "   AND Opposition_Debut = " & ToDateBDD(date_Debut)
        If date_Fin = Nothing Then
            sSQL &= " AND Opposition_Fin IS NULL "
        Else
            sSQL &= " AND Opposition_Fin = " & ToDateBDD(date_Fin)
        End If

        If Variables.BDD.ExecuteSelect(sSQL, "OppositionExistante", ds, False) = False Then Return False
        If ds.Tables("OppositionExistante").Rows.Count = 0 Then
            'On insert une nouvelle raison pour cette opposition s'il en faut une
            Dim list As Infragistics.Win.ValueList = Liste.ListeOppositionRaison()
            ' A reason is added to TSF_OppositionRaison only when FindString does not find it in
            ' the current list. A failure here aborts before the ban itself is inserted.
            If Raison.Length > 0 AndAlso list.FindString(Raison) = -1 Then
                sSQL = "INSERT INTO TSF_OppositionRaison "
                sSQL &= " (OppositionRaison_Id, OppositionRaison_Libelle)"
                sSQL &= " VALUES ( "
                sSQL &= " NextId('TSF_OppositionRaison'), "
                sSQL &= ToTxtBDD(Raison)
                sSQL &= ")"
                If Variables.BDD.ExecuteInsert(sSQL, False) = False Then
                    MessageBox.Show("Erreur lors de l'insertion de la raison '" & Raison & "'", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Variables.Rapport.Add(dr("Hote_EleNom") & " " & dr("Hote_ElePre") & " : Erreur d'insertion de la raison '" & Raison & "'", Color.Red)
                    Variables.Rapport.Add("ABANDON", Color.Red)
                    Return False
                End If
            End If

            'On insert l'opposition
            sSQL = "INSERT INTO TSF_Opposition "
            ' Borne is 0 for CANTINE. Otherwise it is a bit mask with one bit per terminal in use,
            ' e.g. 3 terminals give 2^3 - 1 = 7. Open-ended bans store Null for Opposition_Fin.
            sSQL &= " (Opposition_Id, Hote_Id, Appli_Id, Groupe_Id, Opposition_Debut, Opposition_Fin, Opposition_Raison, Opposition_Usage, Opposition_Borne, Opposition_Generer_Par) "
            sSQL &= " VALUES ("
            'ID
            sSQL &= " NextId('TSF_Opposition'), "
            'Hôte ID
            sSQL &= dr("Hote_Id") & ", "
            'Application
            sSQL &= CInt(oImport.OppositionAppli) & ", "
            'Groupe_Id
            sSQL &= "Null, "
            'Date début
            sSQL &= ToDateBDD(date_Debut) & ", "
            'Date fin
            sSQL &= IIf(date_Fin <> Nothing, ToDateBDD(date_Fin), "Null") & ", "
            'Raison
            sSQL &= ToTxtBDD(Raison) & ", "
            'Usage
            sSQL &= CInt(oImport.OppositionUsage) & ", "
            'Borne
            sSQL &= IIf(oImport.OppositionAppli = Appli.CANTINE, "0", (2 ^ Variables.ListAppli(oImport.OppositionAppli).Appli_Nb_Bornes_Used) - 1) & ", "
            'Generer Par
            sSQL &= 2

            sSQL &= ")"

            If Variables.BDD.ExecuteInsert(sSQL, False) = False Then
                MessageBox.Show("Erreur lors de l'insertion de l'opposition de " & dr("Hote_EleNom") & " " & dr("Hote_ElePre"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Variables.Rapport.Add(dr("Hote_EleNom") & " " & dr("Hote_ElePre") & " : Erreur d'insertion de l'opposition", Color.Red)
                Variables.Rapport.Add("ABANDON", Color.Red)
                Return False
            End If
            ' Set only on a real insert, and never reset to False. The caller must initialise it.
            bOppositionVraimentAjoutee = True
        End If

        Return True
    End Function

#End Region

#End Region

#End Region

End Module
