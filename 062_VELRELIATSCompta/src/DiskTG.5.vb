' Checks that an establishment's banking setup and the selected individuals are complete enough to
' produce a Treasury (T.G.) payment or debit file, then builds and writes that file in the chosen
' format. IsConfigOk runs its checks in a fixed order and returns False at the first failure,
' after showing a message. It uses IsAttenteDiskTG to find unvalidated pending rows and
' GetConfigEtab to load the establishment row. Generer reloads that row, picks the individuals,
' fills in a default statement label and second reference, calls the builder for the format,
' writes the file, and records pending rows only after the write succeeds. All methods share class
' state such as _TypeDisk, _FormatDisk, _Etab_Id, _EtabDisk_Id, _dtHote and the dates, and Generer
' expects IsConfigOk to have passed first because it uses the establishment row without checking
' it again.
Imports VELRELIA.Global
Imports VELRELIA.Config
Imports VELRELIA.DateTime
Imports VELRELIA.Validation
Imports VELRELIA.Database
Imports VELRELIA.Conversion

Partial Public Class DiskTG

#Region " Propriétés de la classe "
#End Region

#Region " Méthodes privées de la classe "
    ''' <summary>
    ''' Returns True only when every check passes, in this order: pending rows, establishment row,
    ''' establishment number, known format, format-specific fields, account key, individuals' bank
    ''' details, Sconet Id (ELRETRA only), SEPA mandates (debits only), then dates. Only the Sconet
    ''' Id warning lets the user carry on; every other failure stops generation.
    ''' </summary>
    Private Function IsConfigOk(ByVal Regenerer As Boolean) As Boolean
        ' si on doit regénérer le fichier ...
        ' inutile de vérifier s'il y a des mouvements de ce type en attente
        ' les mouvements remis parrapport à la regénération seront inclus
        If Not Regenerer Then
            ' When Regenerer is False, any unvalidated pending row for this establishment and type
            ' blocks a new file.
            If IsAttenteDiskTG() Then
                Dim Message1 As String = "Des données en attente de paiement par le Trésor n'ont pas été validées sur cet établissement." & vbNewLine
                Message1 += "Il faut valider ces informations avant de pouvoir regénérer un nouveau fichier T.G."
                MessageBox.Show(Message1, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
        End If

        ' GetConfigEtab has already shown a message if the query failed; an empty result returns
        ' Nothing without a message.
        Dim drConfigEtab As DataRow = GetConfigEtab()
        If drConfigEtab Is Nothing Then
            Return False
        End If

        ' Vérifions que le code établissement est renseigné
        If IsDBNull(drConfigEtab("EtabInfos_Num_Etab")) OrElse drConfigEtab("EtabInfos_Num_Etab") = "" Then
            Dim Message As String = "Information manquante : " & vbCr & vbCr
            Message += "Le code Etablissement doit être renseigné"
            Message += " (Menu Configuration / Etablissements)"
            MessageBox.Show(Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' Vérifions que le format est connu
        Dim bFounded As Boolean = False
        ' _FormatDisk can hold an integer that is not a defined FormatDiskTG member, so each enum
        ' value is compared to make sure one matches.
        For Each local As FormatDiskTG In [Enum].GetValues(GetType(FormatDiskTG))
            If _FormatDisk = local Then
                bFounded = True
                Exit For
            End If
        Next
        If Not bFounded Then
            Dim Message As String = "Le format de fichier demandé est inconnu" & vbNewLine & vbNewLine
            Message += "Veuillez sélectionner un autre format de fichier"
            MessageBox.Show(Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' Both the debit types and the ELRETRA debit count as debits here. This drives the NNE,
        ' mandate and session-date rules below.
        Dim bPrelev As Boolean = (_TypeDisk = TypeDiskTG.Prelevement OrElse _TypeDisk = TypeDiskTG.PrelevementELRETRA)

        ' Vérifions ensuite que nous avons tous les renseignements nécessaire
        ' Pour les fichiers GFC et BDF, 
        '   - Emetteur
        '   - Numéro de compte trésor de l'Etablissement
        ' Pour les fichiers CFONB160 ou SEPA (en Remboursement / PaiementSepare)
        '   - Emetteur
        '   - Numéro de compte en banque de l'Etablissement
        '   - Le BIC
        Select Case _FormatDisk
            Case FormatDiskTG.GFC, FormatDiskTG.BDF
                ' GFC and BDF need all five fields, but the NNE is required only for debits. For
                ' example, a remittance with an empty NNE still passes, because Not bPrelev is
                ' True.
                If Convert.SiDbNull(drConfigEtab("EtabRib_Bdf_Remet"), Convert.RetourDbNull.ChaineVide).Trim() <> "" AndAlso _
                   Convert.SiDbNull(drConfigEtab("EtabRib_Bdf_Guichet"), Convert.RetourDbNull.ChaineVide).Trim() <> "" AndAlso _
                   Convert.SiDbNull(drConfigEtab("EtabRib_Num_Tresor"), Convert.RetourDbNull.ChaineVide).Trim() <> "" AndAlso _
                   Convert.SiDbNull(drConfigEtab("EtabRib_Nom_Remet"), Convert.RetourDbNull.ChaineVide).Trim() <> "" AndAlso _
                   (Convert.SiDbNull(drConfigEtab("EtabRib_Num_Nne"), Convert.RetourDbNull.ChaineVide).Trim() <> "" OrElse Not bPrelev) Then
                    'Vérification confirmée
                    Exit Select
                End If

                ' The message lists the NNE only when bPrelev is True, which matches the condition
                ' above.
                Dim Message As String = "Pour créer un fichier T.G. " & IIf(bPrelev, "de prélévement ", "") & ":" & vbCr & vbCr
                Message += "  Vous devez obligatoirement renseigner le" & vbCr & vbCr
                Message += "       - Nom du Remettant" & vbCr
                Message += "       - N° de Compte Trésor" & vbCr
                If bPrelev Then
                    Message += "       - Numéro National Emetteur (NNE)" & vbCr
                End If
                Message += "       - Code Guichet Banque de France" & vbCr
                Message += "       - Code Remettant Banque de France" & vbCr & vbCr
                Message += "  Actuellement un de ces paramètres n'est pas renseigné." & vbCr
                Message += "  Pour le paramétrer, il suffit d'aller dans" & vbCr
                Message += "  le menu Configuration / Etablissements"
                MessageBox.Show(Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False

            Case FormatDiskTG.CFONB160

                ' Unlike GFC/BDF, CFONB160 requires the NNE for every type, debit or not, and
                ' reads the bank account number from the EtabRib_Num_Tresor column.
                If Convert.SiDbNull(drConfigEtab("EtabRib_Num_Tresor"), Convert.RetourDbNull.ChaineVide).Trim() <> "" AndAlso _
                   Convert.SiDbNull(drConfigEtab("EtabRib_Nom_Remet"), Convert.RetourDbNull.ChaineVide).Trim() <> "" AndAlso _
                   Convert.SiDbNull(drConfigEtab("EtabRib_Num_Nne"), Convert.RetourDbNull.ChaineVide).Trim() <> "" Then
                    'Vérification confirmée
                    Exit Select
                End If

                Dim Message As String = "Pour créer un fichier " & IIf(bPrelev, "de prélévement ", "") & "destiné à votre banque :" & vbCr & vbCr
                Message += "  Vous devez obligatoirement renseigner le" & vbCr & vbCr
                Message += "       - Nom du Remettant" & vbCr
                Message += "       - N° de Compte Banque" & vbCr
                Message += "       - Numéro National Emetteur (NNE)" & vbCr & vbCr
                Message += "  Actuellement un de ces paramètres n'est pas renseigné." & vbCr
                Message += "  Pour le paramétrer, il suffit d'aller dans" & vbCr
                Message += "  le menu Configuration / Etablissements"
                MessageBox.Show(Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False

            Case FormatDiskTG.SEPA
                ' SEPA needs an IBAN and a BIC for every type; the account-holding establishment
                ' is required only for debits.
                If Convert.SiDbNull(drConfigEtab("EtabRib_Iban"), Convert.RetourDbNull.ChaineVide).Trim() = "" OrElse _
                   Convert.SiDbNull(drConfigEtab("EtabRib_Bic"), Convert.RetourDbNull.ChaineVide).Trim() = "" Then

                    Dim Message As String = "Pour créer une fichier SEPA " & IIf(bPrelev, "de prélévement ", "") & "destiné à votre banque :" & vbCr & vbCr
                    Message += "  Vous devez obligatoirement renseigner le" & vbCr & vbCr
                    Message += "       - Code IBAN" & vbCr
                    Message += "       - Code BIC" & vbCr & vbCr
                    Message += "  Actuellement un de ces paramètres n'est pas renseigné." & vbCr
                    Message += "  Pour le paramétrer, il suffit d'aller dans" & vbCr
                    Message += "  le menu Configuration / Etablissements"
                    MessageBox.Show(Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                ElseIf bPrelev AndAlso IsDBNull(drConfigEtab("EtabTeneurCompte_Id")) Then
                    Dim Message As String = "Pour créer une fichier SEPA " & IIf(bPrelev, "de prélévement ", "") & "destiné à votre banque :" & vbCr & vbCr
                    Message += "  Vous devez obligatoirement renseigner le" & vbCr & vbCr
                    Message += "       - Etablissement teneur de compte" & vbCr
                    Message += "       - I.C.S. (Identifiant Créancier Sepa)" & vbCr & vbCr
                    Message += "  Actuellement un de ces paramètres n'est pas renseigné." & vbCr
                    Message += "  Pour le paramétrer, il suffit d'aller dans" & vbCr
                    Message += "  le menu Configuration / Etablissements / Identité Bancaire"
                    MessageBox.Show(Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If
        End Select
        ' Fin de vérifier que nous avons tous les renseignements nécessaire

        ' Vérifions la clé du numéro de compte Trésor de l'établissement
        If drConfigEtab("EtabRib_Num_Tresor").Length < 23 OrElse Not Validation.Validate.IsValidRIB(CStr(drConfigEtab("EtabRib_Num_Tresor"))) Then
            ' This key check runs for every format, including SEPA, so EtabRib_Num_Tresor must
            ' always hold a valid account number of at least 23 characters.
            Dim Message As String = "Le numéro de Compte Trésor/Banque de l'établissement est incorrect : " & vbCr
            Message += "Vérifiez les données dans le menu Configuration / Etablissements"
            MessageBox.Show(Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' Builds a DataTable.Select filter. The parentheses group the missing-field tests so that
        ' Compte_Id = -1 applies to all of them. For example, a row with Compte_Id 5 and an empty
        ' RIB is not flagged, while the same row with Compte_Id -1 is. IBAN and BIC are tested
        ' only for SEPA.
        Dim sSearch As String = "(HoteRib_Rib Is Null OR HoteRib_Rib = '' "
        If _FormatDisk = FormatDiskTG.SEPA Then
            sSearch += " OR HoteRib_Iban Is Null OR HoteRib_Iban = '' OR HoteRib_Bic Is Null OR HoteRib_Bic = '' "
        End If
        sSearch += " OR HoteRib_Titulaire Is Null OR HoteRib_Titulaire = '') "
        sSearch += " AND Compte_Id = -1 "
        ' Only rows with Compte_Id = -1 are checked here, even though Generer takes every row for
        ' debits.
        Dim aIndividusSansIban As DataRow() = _dtHote.Select(sSearch)
        If aIndividusSansIban.Length > 0 Then
            Dim Message As String = "Vous avez dans votre sélection" & vbCr
            If _FormatDisk = FormatDiskTG.SEPA Then
                Message += "des individus qui n'ont pas de IBAN/BIC." & vbCr & vbCr
            Else
                Message += "des individus qui n'ont pas de RIB." & vbCr & vbCr
            End If
            Message += "Le fichier T.G. ne peut être réalisé."
            MessageBox.Show(Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        '############## Vérification de la présence de l'Id. Sconet des Individus (ELRETRA uniquement)  - (Début) ##############
        If _TypeDisk = TypeDiskTG.PrelevementELRETRA OrElse _TypeDisk = TypeDiskTG.RemboursementELRETRA OrElse _TypeDisk = TypeDiskTG.PaiementSepareELRETRA Then
            ' Applies to all three ELRETRA types and asks the database, not _dtHote, which claims
            ' are affected.
            Dim dsSelect As New DataSet
            ' The aggregate has no GROUP BY, so it always returns one row. Its values are
            ' comma-separated claim Ids and names for this establishment's claims that have a
            ' TSC_DiskTG row and whose label contains '00000'. When nothing matches, the values
            ' are null.
            sSearch = "  SELECT group_concat(ELRETRA_Creance.Creance_Id::text) AS Liste_Id, group_concat(Hote_Elenom || ' ' || Hote_Elepre) AS Liste_NomPrenom "
            sSearch += " FROM ELRETRA_Creance "
            sSearch += "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = ELRETRA_Creance.Hote_Id "
            sSearch += "   INNER JOIN TSC_DiskTG ON TSC_DiskTG.Creance_Id = ELRETRA_Creance.Creance_Id "
            sSearch += " WHERE ELRETRA_Creance.Creance_Lib LIKE '%00000%'"
            sSearch += "   AND ELRETRA_Creance.Etab_Id = " & _Etab_Id
            If Not BDD.ExecuteSelect(sSearch, "CreanceSansIdSconet", dsSelect) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
            ' A null aggregate becomes "" through ToString, so the length test skips the check
            ' when no claim matched.
            If dsSelect.Tables("CreanceSansIdSconet").Rows.Count > 0 AndAlso dsSelect.Tables("CreanceSansIdSconet").Rows(0).Item(0).ToString().Trim().Length > 0 Then
                ' Puts the Id list into an IN filter on _dtHote, so the warning appears only if at
                ' least one of those claims is in the current selection.
                Dim aIndividusSansIdSconet As DataRow() = _dtHote.Select("Creance_Id IN (" & dsSelect.Tables("CreanceSansIdSconet").Rows(0).Item(0) & ")")
                If aIndividusSansIdSconet.Length > 0 Then
                    Dim Message As String = "Vous avez dans votre sélection" & vbCr
                    Message += "des individus qui n'ont pas d'Id. Sconet/Siècle." & vbCr & vbCr
                    ' The names come from every matching claim in the establishment, not only the
                    ' selected ones. They are cut to 200 characters followed by " ...".
                    Dim sLibIndividus As String = dsSelect.Tables("CreanceSansIdSconet").Rows(0).Item("Liste_NomPrenom")
                    If sLibIndividus.Length > 200 Then sLibIndividus = sLibIndividus.Substring(0, 200) & " ..."
                    Message += "(Individus concernés : " & sLibIndividus & ")" & vbCr & vbCr
                    Message += "Voulez-vous quand même générer le fichier ?"
                    ' Answering Yes lets generation continue despite the missing Ids.
                    If MessageBox.Show(Message, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.No Then
                        Return False
                    End If
                End If
            End If
        End If
        '############## Vérification de la présence de l'Id. Sconet des Individus (ELRETRA uniquement)  - (Fin) ##############

        ' Vérification des mandats SEPA manquants
        If _FormatDisk = FormatDiskTG.SEPA Then
            ' Mandates are checked only for SEPA debits; SEPA transfers skip this step.
            If bPrelev Then
                ' Pour chaque Individu, on dérive vers un ficher T.G. différent
                ' En cas de prélévement, on vérifie que l'individu a un mandat
                ' Pour les fichiers SEPA_SCT, pas de mendat
                ' => Revient à demander des créanciers
                Dim ListeIdHote As String = ""
                ' Joins every Hote_Id in the selection into a comma-separated list, for example
                ' "12,15,40". An empty table gives an empty list and no query is run.
                For Each drHote As DataRow In _dtHote.Rows
                    If ListeIdHote.Length > 0 Then
                        ListeIdHote += ","
                    End If
                    ListeIdHote &= drHote("Hote_Id")
                Next
                If ListeIdHote.Length > 0 Then
                    Dim dsSelect As New DataSet
                    sSearch = "  SELECT (Hote_Elenom || ' ' || Hote_Elepre) AS NomPrenom "
                    sSearch += " FROM TSF_Hote "
                    ' The INNER JOIN returns only individuals who have a TSC_HoteSepa row. Of
                    ' those, it flags a blank RUM or a missing signature date.
                    sSearch += "   INNER JOIN TSC_HoteSepa ON TSC_HoteSepa.Hote_Id = TSF_Hote.Hote_Id "
                    sSearch += " WHERE (HoteSepa_Rum IS NULL OR LENGTH(TRIM(HoteSepa_Rum)) = 0 OR HoteSepa_DateSignatureMandat IS NULL) "
                    sSearch += "   AND TSF_Hote.Hote_Id IN (" & ListeIdHote & ") "
                    If Not BDD.ExecuteSelect(sSearch, "HoteSansMandatSigne", dsSelect) Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                    If dsSelect.Tables("HoteSansMandatSigne").Rows.Count > 0 Then
                        Dim Message As String = "Vous avez dans votre sélection des individus" & vbCr
                        Message += "qui n'ont pas de Mandat (ou alors non signé)." & vbCr & vbCr
                        Message += "Individus concernés : " & vbCr
                        ' Lists at most 30 names. At index 30 it adds "  - ..." and stops, so 31
                        ' rows show 30 names and the ellipsis, while exactly 30 rows show no
                        ' ellipsis.
                        For iPos As Integer = 0 To dsSelect.Tables("HoteSansMandatSigne").Rows.Count - 1
                            If iPos < 30 Then
                                Message &= "  - " & dsSelect.Tables("HoteSansMandatSigne").Rows(iPos)("NomPrenom") & vbCr
                            Else
                                Message += "  - ..." & vbCr
                                Exit For
                            End If
                        Next
                        Message += vbCr
                        Message += "La génération du fichier est impossible."
                        MessageBox.Show(Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                End If
            End If
        End If

        ' Vérifions que nos dates sont pas des dimanches ou un jour férié
        If (_DateCompens.DayOfWeek = DayOfWeek.Sunday) OrElse (VELRELIA.DateTime.DateTime.IsJourFerie(_DateCompens)) Then
            ' The compensation date is checked for every type. Saturdays are allowed; only Sundays
            ' and days that IsJourFerie reports are refused.
            Dim Message As String = "La date de compensation" & vbCr
            Message += "ne peut pas être un Dimanche ou un jour férié" & vbCr & vbCr
            Message += "Veuillez changer la date de compensation"
            MessageBox.Show(Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        ' The session date is checked only for debits, and only when it has been set.
        ' Date.MinValue means it was not set.
        If bPrelev AndAlso _DateSeance <> Date.MinValue Then
            If (_DateSeance.DayOfWeek = DayOfWeek.Sunday) OrElse (VELRELIA.DateTime.DateTime.IsJourFerie(_DateSeance)) Then
                Dim Message As String = "La date de séance" & vbCr
                Message += "ne peut pas être un Dimanche ou un jour férié" & vbCr & vbCr
                Message += "Veuillez changer la date de séance"
                MessageBox.Show(Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        End If

        ' Every check passed.
        Return True
    End Function
    ''' <summary>
    ''' Returns True when any TSC_DiskTG row for this establishment matches GetWhereCondition. If
    ''' the query fails, it shows the error and returns False, so IsConfigOk goes on as if nothing
    ''' were pending.
    ''' </summary>
    Private Function IsAttenteDiskTG() As Boolean
        Dim dsSelect As New DataSet
        Dim sSearch As String = "SELECT TSC_DiskTG.* "
        sSearch += " FROM TSC_DiskTG "
        ' ELRETRA types link pending rows to claims, and the other types link them to individuals.
        ' The LEFT JOIN keeps pending rows with no matching individual.
        If _TypeDisk = TypeDiskTG.RemboursementELRETRA OrElse _TypeDisk = TypeDiskTG.PaiementSepareELRETRA OrElse _TypeDisk = TypeDiskTG.PrelevementELRETRA Then
            ' ELRETRA types link pending rows to claims, so the INNER JOIN drops rows with no
            ' matching claim.
            sSearch += vbTab & "INNER JOIN ELRETRA_Creance ON ELRETRA_Creance.Creance_Id = TSC_DiskTG.Creance_Id "
        Else
            sSearch += vbTab & "LEFT JOIN TSF_Hote ON TSC_DiskTG.Hote_Id = TSF_Hote.Hote_Id "
        End If
        ' GetWhereCondition is appended directly after the Etab_Id filter, so its text has to
        ' begin with its own operator or be empty.
        sSearch += " WHERE Etab_Id = " & _Etab_Id
        sSearch += GetWhereCondition()
        If Not BDD.ExecuteSelect(sSearch, "DiskTG", dsSelect) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        ' Tables(0) is the "DiskTG" table filled above; any row at all counts as pending.
        Return dsSelect.Tables(0).Rows.Count > 0
    End Function
    ''' <summary>
    ''' Loads one row for _EtabDisk_Id, not _Etab_Id, joining the establishment, its infos, its RIB
    ''' and an optional account-holding establishment. The INNER JOINs return no row when the infos
    ''' or RIB record is missing, and only the first row is kept if several match.
    ''' </summary>
    Private Function GetConfigEtab() As DataRow
        Dim dsSelect As New DataSet
        Dim sSearch As String = "SELECT TSF_EtabInfos.*, TSF_Etab.*, TSC_EtabRib.*, TSC_EtabTeneurCompte.* "
        sSearch += " FROM TSF_Etab "
        sSearch += vbTab & "INNER JOIN TSF_EtabInfos ON TSF_Etab.EtabInfos_Id = TSF_EtabInfos.EtabInfos_Id "
        sSearch += vbTab & "INNER JOIN TSC_EtabRib ON TSF_Etab.Etab_Id = TSC_EtabRib.Etab_Id "
        sSearch += vbTab & "LEFT JOIN TSC_EtabTeneurCompte ON TSC_EtabTeneurCompte.EtabTeneurCompte_Id = TSC_EtabRib.EtabTeneurCompte_Id "
        sSearch += " WHERE TSF_Etab.Etab_Id = " & _EtabDisk_Id & " "
        If Not BDD.ExecuteSelect(sSearch, "Etab", dsSelect) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If
        If dsSelect.Tables(0).Rows.Count > 0 Then Return dsSelect.Tables(0).Rows(0)
        Return Nothing
    End Function
    ''' <summary>
    ''' Asks for confirmation first; answering No returns False before anything is read or written.
    ''' </summary>
    Private Function Generer() As Boolean
        ' Appel de la Method pour créer le fichier TRESOR.TXT ou TG.TXT suivant le type en cours
        If MessageBox.Show("Voulez-vous créer le fichier trésor ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

            ' Récupération de la configuration de l'établissement 
            ' Les données concernant l'établissement pour le fichier T.G. ont été vérifié dans IsConfigOk()
            Dim drConfigEtab As DataRow = GetConfigEtab()

            ' Worked out the same way as in IsConfigOk, so both methods treat the same types as
            ' debits.
            Dim bPrelev As Boolean = (_TypeDisk = TypeDiskTG.Prelevement OrElse _TypeDisk = TypeDiskTG.PrelevementELRETRA)

            Dim adrHoteSelected As DataRow()
            ' Pour les fichiers de prélévement, on prend tous les individus de la liste en entrée ...
            ' ... pour les fichiers de remboursement (SCT), on ne prend que ceux qui sont payés par virement (i.e. Compte_Id = -1)
            If bPrelev Then
                ' Debits take every selected individual; transfers keep only rows with Compte_Id =
                ' -1.
                adrHoteSelected = _dtHote.Select()
            Else
                adrHoteSelected = _dtHote.Select("Compte_Id = -1")
            End If

            Dim sMessageReleveBancaire As String = _MessageReleveBancaire
            ' A blank or whitespace-only label is replaced by a default for the type; types not
            ' listed in the Select stay blank.
            If sMessageReleveBancaire.Trim().Length = 0 Then
                Select Case _TypeDisk
                    Case TypeDiskTG.RemboursementSolde
                        sMessageReleveBancaire = "REMBOURS. TROP-PERCUS (REPAS)"
                    Case TypeDiskTG.RemboursementCaution
                        sMessageReleveBancaire = "REMBOURSEMENT CAUTIONS (BAIL)"
                    Case TypeDiskTG.RemboursementELRETRA
                        sMessageReleveBancaire = "REMBOURSEMENT (ELRETRA)"
                    Case TypeDiskTG.PaiementSepareELRETRA
                        sMessageReleveBancaire = "PAIEMENT SEPARE BOURSES (ELRETRA)"
                    Case TypeDiskTG.Prelevement
                        sMessageReleveBancaire = "PRELEVEMENT (REPAS)"
                    Case TypeDiskTG.PrelevementELRETRA
                        sMessageReleveBancaire = "PRELEVEMENT (FRAIS SCOLAIRES)"
                End Select

                If _FormatDisk <> FormatDiskTG.SEPA Then
                    ' For formats other than SEPA, the establishment number is left-padded with
                    ' zeros to 8 characters and cut to the first 8. For example, "1234" gives
                    ' "PRELEVEMENT (REPAS)  - 00001234".
                    sMessageReleveBancaire += "  - " & drConfigEtab("EtabInfos_Num_Etab").ToString().PadLeft(8, "0"c).Substring(0, 8)
                End If
            Else
                sMessageReleveBancaire = _MessageReleveBancaire
            End If


            Dim sReference2 As String = _Reference2
            ' La Référence 1 c'est le numéro NNE, c'est en fonction de la configuration de l'établissement
            If sReference2.Trim().Length = 0 Then
                sReference2 = "NOM_PRENOM"
            Else
                sReference2 = _Reference2
            End If

            ' The GFC, BDF and CFONB160 builders fill sFileName, and the SEPA builders fill
            ' objSepaFileContent. Both are passed to WriteBinaryFile whichever format was used.
            Dim sFileName As String = ""        ' pour CFONB et BDF
            Dim objSepaFileContent As New InfosFichierSepa ' pour les fichiers SEPA

            Select Case _FormatDisk
                Case FormatDiskTG.GFC
                    ' Constitution du fichier GFC (Méthode : Generer_GFC)
                    If Not Generer_GFC(drConfigEtab, adrHoteSelected, sMessageReleveBancaire, bPrelev, sFileName) Then
                        Return False
                    End If

                Case FormatDiskTG.BDF
                    ' Constitution du fichier BDF (Methode : Generer_BDF)
                    If Not Generer_BDF(drConfigEtab, adrHoteSelected, sMessageReleveBancaire, bPrelev, sFileName) Then
                        Return False
                    End If

                Case FormatDiskTG.CFONB160
                    ' Constitution du fichier CFONB160 (Methode : Generer_CFONB160)
                    If Not Generer_CFONB160(drConfigEtab, adrHoteSelected, sMessageReleveBancaire, bPrelev, sFileName) Then
                        Return False
                    End If

                Case FormatDiskTG.SEPA
                    ' Within SEPA, the two debit types go to the SDD builder and every other type
                    ' goes to the SCT builder.
                    Select Case _TypeDisk
                        Case TypeDiskTG.PrelevementELRETRA, TypeDiskTG.Prelevement
                            If Not Generer_SEPA_SDD(drConfigEtab, adrHoteSelected, sMessageReleveBancaire, sReference2, bPrelev, objSepaFileContent) Then
                                Return False
                            End If

                        Case Else
                            If Not Generer_SEPA_SCT(drConfigEtab, adrHoteSelected, sMessageReleveBancaire, sReference2, bPrelev, objSepaFileContent) Then
                                Return False
                            End If
                    End Select
            End Select


            Try
                ' WriteRembEnAttente runs only when the write returns True, so pending rows are
                ' recorded only for a file that was written. An exception from either call is
                ' shown and makes Generer return False.
                If WriteBinaryFile(sFileName, objSepaFileContent, drConfigEtab("EtabInfos_Num_Etab").ToString()) Then
                    WriteRembEnAttente()
                    Return True
                Else
                    Return False
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End Try
        Else
            Return False
        End If

    End Function
#End Region

End Class
