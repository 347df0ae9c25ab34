Imports VELRELIA.Message
Imports VELRELIA.Conversion

Partial Public Class ELRETRA

#Region "Déclarations"
#End Region

#Region "Gestion des bourses"

    ''' <summary>
    ''' Met à jour la bourse associée à une créance
    ''' </summary>
    ''' <param name="Creance_Id">Créance pour laquelle on souhaite attribuer une bourse</param>
    ''' <param name="Hote_Id">Hote de la créance</param>
    ''' <param name="Periode_Id">Période du ficher</param>
    ''' <param name="Bourse_Id">Bourse attribuée</param>
    ''' <param name="NbPartTaux">Si bourse à taux : Nombre de parts; si bouse au jour : 0</param>
    ''' <param name="NbJours">Si bourse au jour : Nombre de jours; si bourse à taux : 0</param>
    ''' <param name="PaiementSepare">Indique que le paiment est séparé</param>
    ''' <param name="AvantRP">Indique que la créance est constatée avant le raprochement -> FALSE pour le moment</param>
    ''' <param name="MntBourse">Montant de la bourse</param>
    ''' <param name="bCreanceATaux">Indique s'il s'agit d'une créance au taux TRUE, false sinon</param>
    ''' <param name="strParam">Paramètres pour l'historique</param>
    ''' <param name="bBourseModifiee">Ajout d'une bourse</param>
    ''' <param name="bBourseAnnulee">Suppression d'une bourse</param>
    ''' <param name="bCreanceModifiee">Si bourse supprimée, attribuée, ou jours/parts/montant modifiés</param>
    Public Shared Function AppliquerBourse(ByVal Creance_Id As Integer, ByVal Hote_Id As Integer, _
                                ByVal Periode_Id As Integer, ByVal Bourse_Id As Integer, _
                                ByVal NbPartTaux As Integer, ByVal NbJours As Integer, _
                                ByVal PaiementSepare As Boolean, ByVal AvantRP As Boolean, _
                                ByVal MntBourse As Integer, _
                                ByVal bCreanceATaux As Boolean, ByRef strParam As String, _
                                ByRef bBourseModifiee As Boolean, ByRef bBourseAnnulee As Boolean, _
                                ByRef bCreanceModifiee As Boolean) As Boolean
        Dim dtrBourse As DataRow
        Dim sSQL As String
        Dim ds As New DataSet
        Dim MntBourseEleve As Integer = 0              'Montant à envoyer avec les droits constatés

        ' These flags are reset first. A later failure can still leave some of them True while the
        ' function returns False.
        bBourseModifiee = False
        bBourseAnnulee = False
        bCreanceModifiee = False

        'Vérifier s'il y a déjà une bourse attribuée à la créance
        sSQL = "  SELECT ELRETRA_BourseAttrib.* "
        sSQL += " FROM ELRETRA_BourseAttrib "
        sSQL += " WHERE Creance_Id = " & Creance_Id
        ' Only one row is read. Constat sorts first, then the highest part count, so a positive
        ' attribution wins over its own offsetting row.
        sSQL += " ORDER BY BourseAttrib_Constat DESC, BourseAttrib_Nb_Part DESC "
        sSQL += " LIMIT 1 "

        ' On a failed read, the function ends without a Return, so it yields False.
        If Not BDD.ExecuteSelect(sSQL, "Bourse", ds, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, _
                        MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' A latest row with a negative part count is an offsetting row like the one written
            ' below, so the receivable is treated as having no active grant.
            If ds.Tables("Bourse").Rows.Count = 0 OrElse ds.Tables("Bourse").Rows(0)("BourseAttrib_Nb_Part") < 0 Then
                'Si la créance n'est pas une bourse constatée, et qu'on n'applique pas de bourse, on ne fait rien
                If strParam.Length > 0 Then strParam &= "¤"
                ' Each history entry records the state before the change as
                ' Creance;Bourse;Parts;Days;T/F. Entries are separated by "¤", and -1 means there
                ' was no grant.
                strParam &= Creance_Id & ";-1;0;0;F"
                ' Bourse_Id -1 means "no grant". With no current grant, nothing is written.
                If Bourse_Id <> -1 Then
                    If CreationBourse(Creance_Id, Bourse_Id, NbJours, NbPartTaux, MntBourse, PaiementSepare) = -1 Then Exit Function
                    bBourseModifiee = True
                    bCreanceModifiee = True
                End If
            Else
                dtrBourse = ds.Tables("Bourse").Rows(0)

                ' A separately paid grant never went through the pupil's account, so its old
                ' amount must not be offset here.
                If Not dtrBourse("BourseAttrib_Paiement_Separe") Then
                    MntBourseEleve = dtrBourse("BourseAttrib_Mnt_Bourse_Eleve")
                End If

                If strParam.Length > 0 Then strParam &= "¤"
                strParam &= Creance_Id & ";" & dtrBourse("Bourse_Id") & ";" & dtrBourse("BourseAttrib_Nb_Part") & ";" & dtrBourse("BourseAttrib_Nb_Jour") & ";" & _
                                                 IIf(dtrBourse("BourseAttrib_Paiement_Separe"), "T", "F")
                ' A constated grant is never edited or deleted in place. An offsetting row with
                ' negated values is inserted, then a new row is added, so the next constat credits
                ' the whole difference. If the second insert fails, the grant stays cancelled and
                ' the function returns False.
                If Not IsDBNull(dtrBourse("BourseAttrib_Constat")) Then
                    '2 cas de figures :
                    'La bourse constatée était une bourse au jour
                    'La bourse était une bourse à taux et il y a eu changement de nombre de parts/jours/montant OU de bourse.
                    'Dans ce cas, il faut modifier le montant et annuler les droits constatés : au prochain constat, on recréditera le tout
                    If dtrBourse("Bourse_Id") <> Bourse_Id OrElse dtrBourse("BourseAttrib_Nb_Part") <> NbPartTaux OrElse _
                            dtrBourse("BourseAttrib_Nb_Jour") <> NbJours OrElse dtrBourse("BourseAttrib_Mnt_Bourse_Eleve") <> MntBourse OrElse _
                            dtrBourse("BourseAttrib_Paiement_Separe") <> PaiementSepare Then

                        If CreationBourse(Creance_Id, dtrBourse("Bourse_Id"), -dtrBourse("BourseAttrib_Nb_Jour"), _
                                          -dtrBourse("BourseAttrib_Nb_Part"), _
                                          -dtrBourse("BourseAttrib_Mnt_Bourse_Eleve"), dtrBourse("BourseAttrib_Paiement_Separe")) = -1 Then
                            Exit Function
                        Else
                            ' Passing -1 here cancels the grant, so only the offsetting row is
                            ' kept.
                            If Bourse_Id = -1 Then
                                bBourseAnnulee = True
                            Else
                                If CreationBourse(Creance_Id, Bourse_Id, NbJours, NbPartTaux, MntBourse, PaiementSepare) = -1 Then Exit Function
                                bBourseModifiee = True
                            End If
                            bCreanceModifiee = True
                        End If
                    End If
                ElseIf Bourse_Id = -1 Then
                    'Suppression de la bourse
                    'Si sur un fichier au taux, supprimer la créance constatée
                    If Not SuppressionBourse(dtrBourse("BourseAttrib_Id")) Then Exit Function
                    bBourseAnnulee = True
                    bCreanceModifiee = True
                Else
                    ' An unconstated grant is simply overwritten, since no rights were booked for
                    ' it yet.
                    If Bourse_Id <> dtrBourse("Bourse_Id") OrElse NbPartTaux <> dtrBourse("BourseAttrib_Nb_Part") OrElse _
                            NbJours <> dtrBourse("BourseAttrib_Nb_Jour") OrElse MntBourse <> dtrBourse("BourseAttrib_Mnt_Bourse_Eleve") OrElse _
                            PaiementSepare <> dtrBourse("BourseAttrib_Paiement_Separe") Then
                        'Bourse à taux modifiée
                        'Le paramétrage de la bourse est différent
                        If Not ModificationBourse(dtrBourse("BourseAttrib_Id"), Bourse_Id, NbJours, NbPartTaux, MntBourse, PaiementSepare) Then Exit Function
                        bCreanceModifiee = True
                    End If
                    ' This is set even when nothing differs, so callers treat the grant as
                    ' reapplied.
                    bBourseModifiee = True  'Modification du % pris en compte ou changement de bourse
                End If
            End If

            ' A rate-based receivable is recomputed for the whole host and period, so no transfer
            ' is made here.
            If bCreanceATaux Then
                'Si créance à taux, recalculer le montant de la créance par rapport au changement de nombre de parts
                If Not RecalculerCreance(Hote_Id, Periode_Id) Then Exit Function
            Else
                'Si créance au jour : Ajuster le solde du compte de cet acte
                'Cela revient à créditer le comte source et débiter le compte de l'Hôte du montant de la bourse
                sSQL = "  SELECT TSF_Hote.Hote_Id, TSF_Hote.Hote_Mode, EtabConfig_SourceBourse, ELRETRA_Source.Compte_Id "
                sSQL += " FROM ELRETRA_Creance "
                sSQL += "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = ELRETRA_Creance.Hote_Id "
                sSQL += "   INNER JOIN ELRETRA_EtabConfig ON ELRETRA_EtabConfig.Etab_Id = ELRETRA_Creance.Etab_Id "
                sSQL += "   INNER JOIN ELRETRA_Source ON ELRETRA_EtabConfig.EtabConfig_SourceBourse = ELRETRA_Source.Source_Id "
                sSQL += " WHERE Creance_Id = " & Creance_Id
                ' The same DataSet is reused. The "Creance" table is added beside "Bourse".
                If Not BDD.ExecuteSelect(sSQL, "Creance", ds, False) Then
                    msgBox.Show(BDD.ErrorMessage, Application.ProductName, _
                                    MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Function
                Else
                    If ds.Tables("Creance").Rows.Count = 0 Then
                        msgBox.Show("Erreur de récupération de la créance (#" & Creance_Id & ")",
                                    Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Function
                    Else
                        Dim Montant As Integer
                        Dim nCompteCreance As Integer
                        Dim nCompteHote As Integer
                        Dim nSource As Integer
                        Dim ResultTrans As Integer
                        Dim drr As DataRow

                        drr = ds.Tables("Creance").Rows(0)

                        nCompteCreance = GetCompteCreance(Creance_Id)
                        nCompteHote = drr("Compte_Id")
                        nSource = drr("EtabConfig_SourceBourse")

                        'Débiter l'hôte ou créditer du montant de la bourse
                        'Ou, si paiement séparé, ajustement du montant de la bourse seulement
                        Montant = IIf(PaiementSepare, 0, MntBourse) - MntBourseEleve

                        If Montant > 0 Then
                            If Not TransfertEntreComptesELRETRA(ResultTrans, _
                                        Creance_Id, _
                                        drr("Hote_Id"), drr("Hote_Mode"), _
                                        nCompteHote, Montant, nCompteCreance, _
                                        Acte.DroitsConstates, False, nSource, 0, 0, 0) Then
                                Exit Function
                            End If
                        ElseIf Montant < 0 Then
                            ' The accounts and the source position are swapped, so a negative
                            ' difference is sent as a positive amount the other way.
                            If Not TransfertEntreComptesELRETRA(ResultTrans, _
                                        Creance_Id, _
                                        drr("Hote_Id"), drr("Hote_Mode"), _
                                        nCompteCreance, -Montant, nCompteHote, _
                                        Acte.DroitsConstates, False, 0, nSource, 0, 0) Then
                                Exit Function
                            End If
                        End If

                        'Réquilibrer la créance et constater les droits
                        If Not ReequilibrerCreance(Creance_Id) Then Exit Function

                    End If
                End If
            End If

            ' This point is reached only when every step above succeeded. Each Exit Function
            ' returns False.
            Return True
        End If
    End Function

    ''' <summary>
    ''' Déduit, selon la bourse attribuée, le montant journalier d'une bourse
    ''' </summary>
    ''' <param name="Bourse_Id">Identifiant de la bourse pour laquelle on souhaite connaître le montant par jour</param>
    ''' <param name="Periode_Id">Identifiant de la période utilisée pour la créance</param>
    Public Shared Function GetMontantBoursePeriode1Jour(ByVal Bourse_Id As Integer, ByVal Periode_Id As Integer) As Double
        Dim sSQL As String
        Dim ds As DataSet

        sSQL = "SELECT BoursePeriode_Mnt_Defo, BoursePeriode_Nb_Jours "
        sSQL &= "FROM ELRETRA_BoursePeriode "
        sSQL &= "WHERE Bourse_Id = " & Bourse_Id
        sSQL &= " AND Periode_Id = " & Periode_Id

        ds = New DataSet
        If Not BDD.ExecuteSelect(sSQL, "BoursePeriode", ds) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, _
                        MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' An error and a missing period row both return 0, so callers cannot tell them apart.
            Return 0
        Else
            If ds.Tables(0).Rows.Count > 0 Then
                Dim dAmount As Double = 0
                ' The default period amount is divided by the period's day count. For example, an
                ' amount that converts to 300 over 60 days gives 5 per day.
                dAmount = Convert.AmountToDecimal(ds.Tables(0).Rows(0).Item("BoursePeriode_Mnt_Defo")) / ds.Tables(0).Rows(0).Item("BoursePeriode_Nb_Jours")
                Return dAmount
            Else
                Return 0
            End If
        End If
    End Function

    ''' <summary>
    ''' Attribue une bourse à taux à une créance
    ''' </summary>
    ''' <param name="Creance_Id">Créance pour laquelle on souhaite attribuer la bourse</param>
    ''' <param name="Bourse_Id">Bourse à attribuer</param>
    ''' <param name="Nb_Jours">Nombre de jours de la bourse à attribuer si bourse au jour ; 0 si bourse à taux</param>
    ''' <param name="Nb_PartTaux">Nombre de parts de la bourse à attribuer si bourse à taux; 0 si bourse au jour</param>
    ''' <param name="Montant">Montant de la bourse si bourse au jour</param>
    ''' <param name="Paiement_Separe">Indique que le paiement est séparé</param>
    ''' <returns>Identifiant de la ligne créée ou -1</returns>
    Public Shared Function CreationBourse(ByVal Creance_Id As Integer, ByVal Bourse_Id As Integer, _
                                          ByVal Nb_Jours As Integer, ByVal Nb_PartTaux As Integer, _
                                          ByVal Montant As Integer, ByVal Paiement_Separe As Boolean) As Integer
        Dim sSQL As String
        Dim ds As DataSet
        Dim Bourse_Attrib_Id As Integer

        ' The id is reserved before the insert. A failed read leaves it at -1, which callers treat
        ' as failure.
        sSQL = "SELECT NextId('ELRETRA_BourseAttrib') "
        ds = New DataSet
        Bourse_Attrib_Id = -1
        If Not BDD.ExecuteSelect(sSQL, "BourseAttribId", ds, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, _
                        MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            Bourse_Attrib_Id = ds.Tables(0).Rows(0).Item(0)

            'INSERTION d'une bourse au taux non constatée
            '---------------------------------------------
            sSQL = "INSERT INTO ELRETRA_BourseAttrib (BourseAttrib_Id, Bourse_Id, Creance_Id, "
            sSQL &= " BourseAttrib_Nb_Part, BourseAttrib_Nb_Jour, BourseAttrib_Mnt_Bourse_Eleve, "
            sSQL &= " BourseAttrib_Paiement_Separe, BourseAttrib_Avant_RP, "
            sSQL &= " BourseAttrib_Constat)"
            ' Values can be negative when this writes an offsetting row. Constat is left Null, so
            ' the row can later be updated or deleted in place.
            sSQL &= "VALUES ("
            sSQL &= Bourse_Attrib_Id & ", "
            sSQL &= Bourse_Id & ", "
            sSQL &= Creance_Id & ", "
            sSQL &= Nb_PartTaux & ", "
            sSQL &= Nb_Jours & ", "
            sSQL &= Montant & ", "
            sSQL &= Paiement_Separe & ", "
            sSQL &= True & ", "
            sSQL &= "Null " & ") "

            If Not BDD.ExecuteInsert(sSQL, False) Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return -1
            End If
        End If

        Return Bourse_Attrib_Id

    End Function

    ''' <summary>
    ''' This overwrites the row in place. AppliquerBourse calls it only for grants that are not yet
    ''' constated.
    ''' </summary>
    Public Shared Function ModificationBourse(ByVal BourseAttrib_Id As Integer, ByVal Bourse_Id As Integer, ByVal Nb_Jours As Integer, ByVal Nb_PartTaux As Integer, ByVal Montant As Integer, ByVal Paiement_Separe As Boolean) As Boolean
        Dim sSQL As String

        'UPDATE de la bourse
        '-------------------
        sSQL = "  UPDATE ELRETRA_BourseAttrib "
        sSQL &= " SET "
        sSQL &= "   Bourse_Id = " & Bourse_Id & ", "
        sSQL &= "   BourseAttrib_Nb_Jour = " & Nb_Jours & ", "
        sSQL &= "   BourseAttrib_Nb_Part = " & Nb_PartTaux & ", "
        sSQL &= "   BourseAttrib_Mnt_Bourse_Eleve = " & Montant & ", "
        sSQL &= "   BourseAttrib_Paiement_Separe = " & Paiement_Separe & " "
        sSQL &= " WHERE BourseAttrib_Id = " & BourseAttrib_Id

        If Not BDD.ExecuteUpdate(sSQL, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName,
                        MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' This removes the row with no offset. AppliquerBourse calls it only for grants that are not
    ''' yet constated.
    ''' </summary>
    Public Shared Function SuppressionBourse(ByVal BourseAttrib_Id As Integer) As Boolean
        Dim sSQL As String

        'DELETE de la bourse
        '-------------------
        sSQL = "  DELETE FROM ELRETRA_BourseAttrib "
        sSQL &= " WHERE BourseAttrib_Id = " & BourseAttrib_Id

        If Not BDD.ExecuteDelete(sSQL, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName,
                        MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        Return True

    End Function

#End Region

End Class
