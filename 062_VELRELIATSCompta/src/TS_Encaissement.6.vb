Imports VELRELIA.Affichage
Imports VELRELIA.Environnement
Imports VELRELIA.Conversion
Imports VELRELIA.Global
Imports VELRELIA.Ressources
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports VELRELIA.ControlsLook
Imports VELRELIA.DataClass
Imports VELRELIA.Forms.FormTS

Partial Public Class TS_Encaissement
    Inherits System.Windows.Forms.UserControl

#Region "Méthodes PRIVATE"

    ''' <summary>
    ''' Vérifie le remplissage les champs obligatoires
    ''' </summary>
    Private Function IsSaisieValideEncaiss() As Boolean

        Dim bCreditEstNumerique As Boolean
        Dim iCompteIdElecom As Integer
        Dim iRow As Integer
        Dim iCompteSelfAuForfaitPur As Integer
        Dim sLstCreances As String
        Dim sLstHoteId As String

        Dim objRm As New Resources.ResourceManager("VELRELIA.Ressources.TypeHote", GetType(Ressources.Ressources).Assembly)

        ' Defaults to valid, so display mode passes without any check.
        IsSaisieValideEncaiss = True
        If ModeEdit = ControlsLook.ModeEdit.Affichage Then Exit Function

        'Les vérifs suivantes sont valables pour tous les encaissements
        If cboMoyPaiement.Text = String.Empty Then
            cboMoyPaiement.Focus()
            MessageBox.Show("Veuillez sélectionner un moyen de paiement", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        sLstHoteId = String.Empty
        sLstCreances = String.Empty
        bCreditEstNumerique = False
        iRow = -1
        'Vérifier si l'hote est au forfaitPur et encaisse sur son self
        Dim bEncaissBestOf As Boolean = False
        iCompteSelfAuForfaitPur = 0


        'Vérifier que les RG du forfait BestOf sont respectés
        If _HoteId > 0 Then
            bEncaissBestOf = IsHoteAuForfaitPur(iCompteSelfAuForfaitPur)
        End If

        ''''''''''''''''''''''''''''''''''''''''''''''
        'Masquer le bar d'état si visible
        pnlLastEncaiss.Visible = False
        ''''''''''''''''''''''''''''''''''''''''''''''
        'VERIFIER UN A UN LES ENREGISTREMENTS SAISIS
        'RG: SI PLUSIEURS ENREGISTREMENTS, LE COMPTE DOIT ÊTRE UNIQUE 
        '       (MÊME PAYEUR) SAUF SI /EL/
        'RG: SI PLUSIEURS ENREGISTREMENTS, LE N° DE CHEQUE (N° Piece) 
        '       DOIT ÊTRE IDENTIQUE SAUF SI /EL/ 
        'RG: SI PLUSIEURS ENREGISTREMENTS, LE PAYEUR DOIT ÊTRE UNIQUE 
        '       (MÊME COMPTE) SAUF SI /EL/
        '
        ' Valable pour les encaissements Elèves (dplmt, fact...) et ELRETRA (TypeEncaiss = Enum.TypeEncaiss.ELRETRA )
        ''''''''''''''''''''''''''''''''''''''''''''''
        Dim bDernièreLigneVide As Boolean
        '----------------------------------------------------------------------------------------------
        'VERIFICATIONS DE CONTENU
        '----------------------------------------------------------------------------------------------
        Dim UneLigne As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim i As Infragistics.Win.UltraWinGrid.RowEnumerator = grdSaisieEncaiss.Rows.GetEnumerator
        While i.MoveNext
            UneLigne = i.Current

            'si la dernière ligne est vide, on sort
            bDernièreLigneVide = UneLigne.Index = grdSaisieEncaiss.Rows.Count - 1 _
                AndAlso (UneLigne.Cells("Journal_Mnt_Credit").Text.Trim() = String.Empty _
                OrElse AmountToInteger(txtTotalEncaiss.Text) = 0)
            If bDernièreLigneVide Then Exit While

            If UneLigne.Hidden = True Then Continue While

            ' Remembers the first validated row so the missing-credit message below can focus a
            ' real cell.
            If iRow = -1 Then iRow = UneLigne.Index

            'vérifier la présence du compte de l'encaissement
            If UneLigne.Cells("Compte_Id").Text = String.Empty Then
                Me.grdSaisieEncaiss.CellFocus(UneLigne.Cells("Compte_Id"), "Le compte est obligatoire")
                Return False
            Else
                iCompteIdElecom = GetCompteAffectElecom(UneLigne.Cells("Compte_Id").Value)
            End If

            'Vérifier que l'encaissement du compte self au Forfait pur n'a pas lieu
            If bEncaissBestOf = True AndAlso UneLigne.Cells("Compte_Id").Value = iCompteSelfAuForfaitPur _
                AndAlso UneLigne.Cells("Hote_Id").Value = _HoteId Then

                Dim sMessage As String
                sMessage = "Vous êtes sur le point d'encaisser sur le compte Self d'un hôte au forfait." & vbCrLf & _
                    vbCrLf & _
                    "Etes-vous sûr ?"

                ' With YesNoCancel, both No and Cancel abort validation.
                If MessageBox.Show(sMessage, Application.ProductName, MessageBoxButtons.YesNoCancel, _
                        MessageBoxIcon.Exclamation) <> DialogResult.Yes Then
                    Return False
                End If
            End If

            'si élève identifié, l'hote ou la carte jetable doit être défini
            If Me._TypeEncaissement = [Global].Journal.TypeEncaiss.ElèveIdentifié Then
                If UneLigne.Cells("Hote_Id").Text = String.Empty _
                    AndAlso UneLigne.Cells("Jet_Id").Text = String.Empty Then

                    Me.grdSaisieEncaiss.CellFocus(UneLigne.Cells("Encaisseur"), "L'encaissement doit être attribué à un hôte (ou à une carte jetable)")
                    Return False
                End If
            End If

            'vérifier que le crédit est numérique et > 0
            If _TypeEncaissement = [Global].Journal.TypeEncaiss.ELRETRA Then
                ' For ELRETRA one row with a positive numeric credit is enough, and other rows may
                ' stay blank. For the other types every validated row needs credit text.
                If UneLigne.Cells("Journal_Mnt_Credit").Text.Trim() <> String.Empty _
                      AndAlso IsNumeric(UneLigne.Cells("Journal_Mnt_Credit").Value) _
                      AndAlso UneLigne.Cells("Journal_Mnt_Credit").Value > 0 Then

                    bCreditEstNumerique = True
                End If
            Else 'si Fact ou Déplmt
                If UneLigne.Cells("Journal_Mnt_Credit").Text.Trim() = String.Empty Then
                    Me.grdSaisieEncaiss.CellFocus(UneLigne.Cells("Journal_Mnt_Credit"), "Vous devez saisir une valeur ici")
                    Return False
                End If
            End If

            ' Ajout d' un tag après chaque ID déjà ajouté
            If sLstHoteId.Length > 0 AndAlso UneLigne.Cells("Hote_Id").Text.Length > 0 Then
                sLstHoteId &= ", "
            End If
            sLstHoteId &= UneLigne.Cells("Hote_Id").Text

            ' Ajout d' un tag après chaque ID déjà ajouté
            If _TypeEncaissement = [Global].Journal.TypeEncaiss.ELRETRA Then
                If sLstCreances.Length > 0 AndAlso UneLigne.Cells("Creance_Id").Text.Length > 0 Then
                    sLstCreances &= ", "
                End If
                sLstCreances &= UneLigne.Cells("Creance_Id").Value
            End If
        End While

        'Vérifie qu'il y a au moins un crédit numérique
        If _TypeEncaissement = [Global].Journal.TypeEncaiss.ELRETRA Then
            If Not bCreditEstNumerique Then
                ' If no row was validated, iRow is still -1 and nothing is focused, but validation
                ' still fails.
                If iRow >= 0 Then
                    Me.grdSaisieEncaiss.CellFocus(Me.grdSaisieEncaiss.Rows(iRow).Cells("Journal_Mnt_Credit"), "Vous devez saisir le montant de l'encaissement")

                End If
                Return False
            End If
        End If

        'Vérifie que toutes les créances appartiennent au memê établissement
        If _TypeEncaissement = [Global].Journal.TypeEncaiss.ELRETRA Then
            ' An empty list skips the establishment check entirely.
            If sLstCreances.Length > 0 Then
                If Not IsCreancesMemeEtab(sLstCreances) Then
                    ' Focus always goes to row 0, whatever row holds the other establishment.
                    Me.grdSaisieEncaiss.CellFocus(Me.grdSaisieEncaiss.Rows(0).Cells("Creance_Id"), "L'encaissement partagé doit être attribué à des créances du même établissement")
                    Return False
                End If
            End If
        Else
            'Vérifie que tous les hôtes appartiennent au memê établissement
            If sLstHoteId.Length > 0 AndAlso Not IsHotesMemeEtab(sLstHoteId) Then
                Me.grdSaisieEncaiss.CellFocus(Me.grdSaisieEncaiss.Rows(0).Cells("Encaisseur"), "Un encaissement partagé doit être réparti entre des hôtes d'un même établissement." & vbCrLf & vbCrLf & _
                        "ASTUCE : Pour réaliser un tel encaissement, vous devez encaisser sur un élève" & vbCrLf & _
                        "puis effectuer un transfert de solde vers l'élève de l'autre établissement.")
                Return False
            End If
        End If


        '''''''''''''''''''''''''''''''''''''
        ' Vérifie si la date < date du jour   
        ' et demande validation en cas acheteur
        '''''''''''''''''''''''''''''''''''''
        If DateAction.Date < Now.Date Then
            If MessageBox.Show("Vous êtes sur le point d'encaisser sur un jour passé." & vbCrLf & _
                        vbCrLf & _
                        "Etes-vous sûr ?", Application.ProductName, MessageBoxButtons.YesNoCancel, _
                        MessageBoxIcon.Exclamation) <> DialogResult.Yes Then
                Return False
            End If
        End If

        '''''''''''''''''''''''''''''''''''''
        ' Si paiement en ligne, demande valid   
        '''''''''''''''''''''''''''''''''''''
        If cboMoyPaiement.Value = -2 Then
            Dim sMessage As String
            sMessage = "Vous avez sélectionné le mode de paiement" & vbCrLf

            sMessage &= "'" & cboMoyPaiement.Text & "', habituellement" & vbCrLf
            sMessage &= "réservé pour les transactions effectuées sur" & vbCrLf
            sMessage &= "le site de paiement en ligne." & vbCrLf & vbCrLf
            sMessage &= "Voulez-vous continuer ?"

            ' With YesNo only the No answer cancels; closing the box counts as No.
            If MessageBox.Show(sMessage, Application.ProductName, MessageBoxButtons.YesNo, _
                        MessageBoxIcon.Exclamation) = DialogResult.No Then
                Return False
            End If
        End If

        Return True

    End Function

    ''' <summary>
    ''' Calcule le total de l'encaissement
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Private Sub CalculTotal()
        Dim iCpt As Integer = 0
        Dim dMntTotal As Decimal = 0
        Dim sMntLu As String = String.Empty

        Try
            For iCpt = 0 To grdSaisieEncaiss.Rows.Count - 1
                ' The prompt character is stripped so an untouched cell reads as empty rather than
                ' non-numeric text. Cells that are still not numeric are skipped.
                sMntLu = grdSaisieEncaiss.Rows(iCpt).Cells("Journal_Mnt_Credit").Text.Replace(CType(grdSaisieEncaiss.Bands(0).Columns("Journal_Mnt_Credit").PromptChar, String), "")
                If IsNumeric(sMntLu) Then dMntTotal = Decimal.Add(dMntTotal, CDec(sMntLu))

            Next
            txtTotalEncaiss.Text = CStr(dMntTotal)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Sums only rows whose credit editor hosts a TS_EncaissArticleAVendre drop-down. The label and
    ''' box stay hidden while that sum is zero.
    ''' </summary>
    Private Sub CalculTotalArticleAVendre()
        Dim iCpt As Integer = 0
        Dim dMntTotal As Decimal = 0
        Dim sMntLu As String = String.Empty

        Try
            For iCpt = 0 To grdSaisieEncaiss.Rows.Count - 1

                ' Parcourir les cellules Articles à vendre ajoutés
                If Not grdSaisieEncaiss.Rows(iCpt).Cells("Journal_Mnt_Credit").EditorControl Is Nothing AndAlso _
                    TypeOf DirectCast(DirectCast(grdSaisieEncaiss.Rows(iCpt).Cells("Journal_Mnt_Credit").EditorControl, UltraTextEditor) _
                    .ButtonsRight(0), DropDownEditorButton).Control Is TS_EncaissArticleAVendre Then

                    Dim winArticleVendre As TS_EncaissArticleAVendre = DirectCast(DirectCast(DirectCast( _
                    grdSaisieEncaiss.Rows(iCpt).Cells("Journal_Mnt_Credit").EditorControl, UltraTextEditor) _
                    .ButtonsRight(0), DropDownEditorButton).Control, TS_EncaissArticleAVendre)

                    dMntTotal += AmountToDecimal(winArticleVendre.Montant)


                End If
            Next

            lblTitreTotalArticleAVendre.Visible = dMntTotal > 0
            txtTotalArticleAVendre.Visible = dMntTotal > 0
            ' The text is always refreshed with two decimals, even while hidden.
            txtTotalArticleAVendre.Text = dMntTotal.ToString("0.00")
        Catch ex As Exception
            MessageBox.Show("Erreur lors du calcul du montant total des articles." & vbCrLf & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Calcule le solde avant
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Private Sub CalculSoldeAvant()
        Try
            ' Works on the active row only; with no active row nothing is recalculated.
            If grdSaisieEncaiss.ActiveRow Is Nothing Then Exit Sub

            Dim iSoldeAvant As Integer = 0
            Dim intItem As Integer
            Dim iCompteId As Integer

            If _TypeEncaissement = [Global].Journal.TypeEncaiss.ELRETRA Then
                ' If the creance balance cannot be read, the cell keeps its previous value.
                If Not GetSoldeCreance(grdSaisieEncaiss.ActiveRow.Cells("Creance_Id").Value, iSoldeAvant) Then Exit Sub

            Else

                ' The account is found by its display text. When the text is not in the list, -1
                ' is passed as the account.
                intItem = ListCompte.FindStringExact(grdSaisieEncaiss.ActiveRow.Cells("Compte_Id").Text)

                iCompteId = -1
                If intItem >= 0 Then
                    iCompteId = CInt(ListCompte.ValueListItems(intItem).DataValue)
                End If

                ' A row without its own host falls back to the control's host.
                iSoldeAvant = GetSoldeCompte(iCompteId, CInt(IIf(IsDBNull(grdSaisieEncaiss.ActiveRow.Cells("Hote_Id").Value), _HoteId, grdSaisieEncaiss.ActiveRow.Cells("Hote_Id").Value)))

            End If

            ' The balance is held as an integer and only turned into an amount here.
            grdSaisieEncaiss.ActiveRow.Cells("Journal_Solde_Avant").Value = AmountToDecimal(iSoldeAvant)

        Catch ex As Exception
            MessageBox.Show("Erreur lors du calcul du solde avant." & vbCrLf & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Calcule le solde Après
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Private Sub CalculSoldeApres()
        Dim UneLigne As Infragistics.Win.UltraWinGrid.UltraGridRow = grdSaisieEncaiss.ActiveRow
        Dim sMntLu As String

        Try
            If UneLigne Is Nothing Then Exit Sub
            ' The after balance needs the before balance already in the cell. CalculSoldeAvant
            ' must run first, as in AjouterEncaissement.
            If UneLigne.Cells("Journal_Solde_Avant").Text = "" Then Exit Sub  'Attend les données du solde avant
            sMntLu = UneLigne.Cells("Journal_Mnt_Credit").Text.Replace(CType(grdSaisieEncaiss.Bands(0).Columns("Journal_Mnt_Credit").PromptChar, String), "")
            If IsNumeric(sMntLu) Then
                ' Example: before 12.50 plus a credit of 7.50 gives 20.00 after.
                UneLigne.Cells("Journal_Solde_Apres").Value = CDec(UneLigne.Cells("Journal_Solde_Avant").Text) + CDec(sMntLu)
            Else
                ' While only the decimal separator has been typed, the after balance equals the
                ' before balance. Any other non-numeric text leaves the after balance as it was.
                If sMntLu = Environnement.Environnement.GetDecimalSeparator Then
                    UneLigne.Cells("Journal_Solde_Apres").Value = CDec(UneLigne.Cells("Journal_Solde_Avant").Text)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show("Erreur lors du calcul du solde après." & vbCrLf & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    '''     Vérifier que l'établissement payeur saisi existe déjà
    ''' </summary>
    ''' <remarks>
    '''     Utile pour détecter si l'opérateur a saisi un besoin de création de Etablissement
    '''     alors qu'il existe déjà
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Private Function IsEtabPayeurExist(ByVal EtabPayeur As String) As Boolean
        Dim sqlCmd As String = ""
        Dim DsEtabPayeur As DataSet = New DataSet

        sqlCmd &= " SELECT" & vbTab & " EtabPayeur_Lib"
        sqlCmd &= " FROM" & vbTab & " TSC_EtabPayeur "
        ' Case-insensitive match. ToUpper is applied to the literal already formatted by ToTxtBDD,
        ' quotes included.
        sqlCmd &= " WHERE" & vbTab & " Upper(EtabPayeur_Lib) = " & ToTxtBDD(EtabPayeur).ToUpper()

        ' A failed query reports False, which reads the same as "does not exist".
        IsEtabPayeurExist = False

        'Execution de la requête
        If Not BDD.ExecuteSelect(sqlCmd, "EtabPayeur", DsEtabPayeur) Then
            Exit Function
        End If

        IsEtabPayeurExist = DsEtabPayeur.Tables("EtabPayeur").Rows.Count > 0
    End Function

    ''' <summary>
    '''     Vérifier que toutes les créances appartiennent au même établissement
    ''' </summary>
    ''' <remarks>
    '''     Utile pour détecter si l'opérateur a saisi un encaissement partagé 
    '''     sur des créances d'établisements différents
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Private Function IsCreancesMemeEtab(ByVal lstCreanceId As String) As Boolean
        Dim dsCreance As DataSet = New DataSet

        IsCreancesMemeEtab = False

        'La liste ne doit contenir que des identifiants numériques
        For Each sId As String In lstCreanceId.Split(","c)
            Dim iId As Integer
            If Not Integer.TryParse(sId.Trim(), iId) Then Exit Function
        Next

        Dim strSQL = "SELECT DISTINCT Etab_Id FROM ELRETRA_Creance WHERE Creance_Id IN (" & lstCreanceId & ") "

        'Execution de la requête
        If Not BDD.ExecuteSelect(strSQL, "HotesMemeEtab", dsCreance) Then
            Exit Function
        End If

        ' With no matching creance no row comes back, so zero rows also passes. For example "3, 8"
        ' with both creances in one establishment gives one row and True.
        IsCreancesMemeEtab = dsCreance.Tables("HotesMemeEtab").Rows.Count < 2
    End Function

    ''' <summary>
    '''     Vérifier que tous les hotes appartiennent au même établissement
    ''' </summary>
    ''' <remarks>
    '''     Utile pour détecter si l'opérateur a saisi un encaissement partagé 
    '''     sur des hotes d'établisements différents
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Private Function IsHotesMemeEtab(ByVal lstHoteId As String) As Boolean
        Dim dsHote As DataSet = New DataSet

        IsHotesMemeEtab = False

        'La liste ne doit contenir que des identifiants numériques
        For Each sId As String In lstHoteId.Split(","c)
            Dim iId As Integer
            If Not Integer.TryParse(sId.Trim(), iId) Then Exit Function
        Next

        Dim strSQL = "SELECT DISTINCT Etab_Id FROM TSF_Hote WHERE Hote_Id IN (" & lstHoteId & ") "

        'Execution de la requête
        If Not BDD.ExecuteSelect(strSQL, "HotesMemeEtab", dsHote) Then
            Exit Function
        End If

        ' As with creances, zero rows (no matching host) passes. Only two or more distinct Etab_Id
        ' values fail the check.
        IsHotesMemeEtab = dsHote.Tables("HotesMemeEtab").Rows.Count < 2
    End Function

    ''' <summary>
    '''  Vérifie que l'hote est bien au forfait bestOf
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Private Function IsHoteAuForfaitPur(ByRef cptSelf As Integer) As Boolean
        Dim dsHote As DataSet = New DataSet

        Dim strSQL = " SELECT Hote_Mode FROM TSF_Hote WHERE Hote_Id = " & _HoteId

        ' cptSelf is written only when the host is in BestOfSimple mode; otherwise the caller's
        ' value stays.
        IsHoteAuForfaitPur = False

        'Execution de la requête
        If Not BDD.ExecuteSelect(strSQL, "Hote", dsHote) Then
            Exit Function
        End If

        If dsHote.Tables("Hote").Rows.Count > 0 _
            AndAlso dsHote.Tables("Hote").Rows(0)("Hote_Mode") = [Global].Mode.BestOfSimple Then

            cptSelf = [Global].Data.GetDefaultCompte(_Etab_Id, GetCompteAffect([Global].Appli.Elecom, _HoteElecom), 4)

            Return True
        Else
            Return False
        End If

    End Function


    ''' <summary>
    '''     Vérifier que le lieu de compensation saisi existe déjà
    ''' </summary>
    ''' <remarks>
    '''     Utile pour détecter si l'opérateur a saisi un besoin de création de lieu de compensation
    '''     alors qu'il existe déjà
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Private Function IsLieuCompExist(ByVal LieuComp As String) As Boolean
        Dim sqlCmd As String = ""
        Dim DsLieuComp As DataSet = New DataSet

        'Init de la requete
        sqlCmd &= " SELECT" & vbTab & " LieuCompens_Lib"
        sqlCmd &= " FROM" & vbTab & " TSC_LieuCompens "
        ' Same case-insensitive match as for paying establishments; a failed query also gives
        ' False.
        sqlCmd &= " WHERE" & vbTab & " Upper(LieuCompens_Lib) = " & ToTxtBDD(LieuComp).ToUpper()

        IsLieuCompExist = False

        'Execution de la requête
        If Not BDD.ExecuteSelect(sqlCmd, "LieuComp", DsLieuComp) Then
            Exit Function
        End If

        IsLieuCompExist = DsLieuComp.Tables("LieuComp").Rows.Count > 0
    End Function

    ''' <summary>
    '''     Insérer le nouvel établissement payeur saisi
    ''' </summary>
    ''' <remarks>
    '''     Récupère l'id du nouvel établissement payeur inséré
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Private Sub InsertEtabPayeur()
        Dim NewEtabPayeurId As Integer = -1
        Dim sqlCmd As String = ""
        Dim dsEtabPayeur As DataSet = New DataSet
        Dim CodeBanque As Integer = 0
        Dim sEntree As String

        'Demande le code banque
        While True
            ' The default shown is the bank code passed to AjouterEncaissement, or empty after
            ' ModifierEncaissement or AnnulerEncaissement.
            sEntree = InputBox("Vous pouvez saisir la code banque à 5 chiffres (optionnel)", "Nouvel établissement payeur", sCodeBanque)

            ' An empty entry, which is also what InputBox returns on Cancel, accepts no bank code.
            ' The insert still goes ahead with a Null code.
            If sEntree.Length <= 0 OrElse Integer.TryParse(sEntree, CodeBanque) Then
                Exit While
            Else
                MessageBox.Show("'" & sEntree & "' n'est pas un code banque valide." & _
                    "Veuillez saisir un code banque composé de 5 chiffres.", _
                    Application.ProductName, _
                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End While

        'Init du curseur
        Cursor.Current = Curseur(Curseurs.Attente)

        'Récupere l'ID du nouvel établissmeent payeur a insérer
        If Not BDD.ExecuteStoredProcedure("SELECT NextId('TSC_EtabPayeur')", dsEtabPayeur) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            If dsEtabPayeur.Tables(0).Rows.Count > 0 Then
                NewEtabPayeurId = CInt(dsEtabPayeur.Tables(0).Rows(0).Item(0))
            End If

            sqlCmd &= "  INSERT INTO" & vbTab & "TSC_EtabPayeur ("
            sqlCmd &= vbTab & vbTab & vbTab & vbTab & "EtabPayeur_Id,"
            sqlCmd &= vbTab & vbTab & vbTab & vbTab & "EtabPayeur_Lib,"
            sqlCmd &= Space(15) & "EtabPayeur_Code_Banque"
            sqlCmd &= " ) VALUES ( "
            sqlCmd &= CStr(NewEtabPayeurId) & ", "
            sqlCmd &= ToTxtBDD(cboEtabPayeur.Text) & ", "
            ' Zero or negative codes are stored as Null.
            sqlCmd &= CStr(IIf(CodeBanque > 0, CodeBanque, "Null")) & ") "

            'Insertion de la nouvelle banque payeuse dans la table TSC_EtabPayeur
            If Not BDD.ExecuteInsert(sqlCmd) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                'Recharge la liste des établissements payeurs avec le dernier inséré
                SelectListeEtabPayeur()

                ' The list is reloaded first so the new id exists when it is selected. -1 means no
                ' id was obtained.
                If NewEtabPayeurId <> -1 Then cboEtabPayeur.Value = NewEtabPayeurId 'Force l'affichage de la ligne sélectionnée en cbo
            End If
        End If

        'Init du curseur
        Cursor.Current = Curseur(Curseurs.Normal)

    End Sub

    ''' <summary>
    '''     Insérer le nouveaulieu de compensation saisi
    ''' </summary>
    ''' <remarks>
    '''     Récupère l'id du nouveau lieu de compensation inséré
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Private Sub InsertLieuComp()
        Dim NewLieuCompId As Integer = -1
        Dim sqlCmd As String = ""
        Dim dsLieuComp As DataSet = New DataSet

        'Init du curseur
        Cursor.Current = Curseur(Curseurs.Attente)

        'Récupere l'ID du nouveau lieu de compensation a insérer
        If Not BDD.ExecuteStoredProcedure("SELECT NextId('TSC_LieuCompens')", dsLieuComp) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            If dsLieuComp.Tables(0).Rows.Count > 0 Then
                NewLieuCompId = CInt(dsLieuComp.Tables(0).Rows(0).Item(0))
            End If

            sqlCmd &= "  INSERT INTO" & vbTab & "TSC_LieuCompens ("
            sqlCmd &= vbTab & vbTab & vbTab & vbTab & "LieuCompens_Id,"
            sqlCmd &= vbTab & vbTab & vbTab & vbTab & "LieuCompens_Lib"
            sqlCmd &= " ) VALUES ( "
            sqlCmd &= CStr(NewLieuCompId) & ", "
            sqlCmd &= ToTxtBDD(cboLieuCompens.Text) & ")"

            'Insertion du nouveau lieu de compensation dans la table TSC_LieuCompens
            If Not BDD.ExecuteInsert(sqlCmd) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                'Recharge la liste des lieux de compensation avec le dernier inséré
                SelectListeLieuCompensation()

                ' Reload happens before selection so the new id is present in the combo.
                If NewLieuCompId <> -1 Then cboLieuCompens.Value = NewLieuCompId 'Force l'affichage de la ligne sélectionnée en cbo
            End If
        End If

        'Init du curseur
        Cursor.Current = Curseur(Curseurs.Normal)

    End Sub

    ''' <summary>
    ''' Initialise les control de date d'encaissement
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Private Sub InitDate(ByVal bMajDate As Boolean)

        '''''''''''''''''''''''''''''''''''''''''''''''''''
        'Init si il y a eu une BFM dans la defautseance
        'Ainsi, pas d'encaissement possible avant ladite date
        '''''''''''''''''''''''''''''''''''''''''''''''''''
        Dim MinDate As Date = GetLastDateBFM(_Etab_Id)
        ' Any exception here is swallowed, and the remaining steps of the block, such as the upper
        ' limit, are skipped.
        Try
            ' A default Date means no BFM was found, and then no lower limit is set. Otherwise
            ' entry starts the day after the last BFM.
            If MinDate <> Nothing Then
                dtDateHeureAction.CalendarInfo.MinDate = MinDate.AddDays(1)
            End If

            If bMajDate Then 'Init de la date/heure avec la date/heure système
                dtDateHeureAction.Value = Now
            End If

            ' The end of the current day is the upper limit, so future days cannot be chosen.
            Dim MaxDate As Date = New Date(Now.Year, Now.Month, Now.Day, 23, 59, 59)
            dtDateHeureAction.CalendarInfo.MaxDate = MaxDate
        Catch
            'on laisse faire
            'RG: Pas d'encaissement possible avant la date de la derniere BFM
        End Try


    End Sub


#End Region


#Region "Méthodes PUBLIC"

    ''' <summary>
    ''' Initialise le formulaire pour la saisie d'encaissaissement')
    ''' </summary>
    ''' <example> AjouterEncaissement("")  'Affecte le tireur à l'hôte lors d'un encaissement par chèque
    ''' </example>
    ''' -----------------------------------------------------------------------------
    Public Sub AjouterEncaissement(Optional ByVal sNumCheque As String = "", Optional ByVal iMoyenPaiement As Integer = -99, Optional ByVal CodeBanque As String = "")
        Cursor.Current = Curseur(Curseurs.Attente)

        ' The grid is rebuilt before any row is added, so earlier entries are discarded.
        InitGridSaisieEncaiss()

        InitDate(True)

        ''AFFECTATION DE L'HOTE SUIVANT QUE L'ENCAISSEMENT COCERNE UNE C.C.Q. OU UN ELRETRA
        If Me._TypeEncaissement = [Global].Journal.TypeEncaiss.ELRETRA Then 'Pour les ELRETRA
            AjouteHoteCreances(_HoteId, True)
            'Affiche la ligne du solde avant
            grdSaisieEncaiss.Bands(0).Columns("Journal_Solde_Avant").Hidden = False
        Else 'Pour les C.C.Q.
            'Mettre une ligne 0 vide dans le grid
            Dim UneLigne As UltraGridRow = grdSaisieEncaiss.Bands(0).AddNew
            UneLigne.Cells("Journal_Solde_Avant").Value = CStr(0.ToString("0.00"))
            'S'il s'agit d'un encaissement à partir d'un élève jetable
            If _JetId > 0 Then
                UneLigne.Cells("Jet_Id").Value = _JetId
                UneLigne.Cells("Encaisseur").Value = "CJ"
                UneLigne.Cells("Hote_Elecom").Value = 3
            End If
            'S'il s'agit d'un encaissement à partir de dplmt ou fact
            If _HoteId > 0 AndAlso Me._TypeEncaissement <> [Global].Journal.TypeEncaiss.Bureau Then
                ' When both a disposable card and a host are set, the host overwrites Encaisseur
                ' and Hote_Elecom while Jet_Id stays.
                UneLigne.Cells("Hote_Id").Value = _HoteId
                UneLigne.Cells("Encaisseur").Value = _HoteNomPrenom
                UneLigne.Cells("Hote_Elecom").Value = CInt(_HoteElecom)
            End If
            InitCompte()
        End If

        txtTotalEncaiss.Text = CStr(0.ToString("0.00"))

        lblTitreTotalArticleAVendre.Visible = False
        txtTotalArticleAVendre.Visible = False
        txtTotalArticleAVendre.Text = CStr(0.ToString("0.00"))

        'Au 1er key press, le message "Insérez..." est effacé (grâce à la propriété PrompChar = "")
        grdSaisieEncaiss.Rows(0).Cells("Journal_Mnt_Credit").Value = IIf(AmountToInteger(txtTotalEncaiss.Text) = 0, "", txtTotalEncaiss.Text)

        ''AFFECTATION DU TIREUR
        SelectTireur(sNumCheque.Length = 0)
        txtDetail.Text = ""
        txtNumChq.Text = sNumCheque 'Affecte le tireur à l'hôte lors d'un encaissement par chèque

        If _Etab_Id <> 0 Then

            ' Before then after: CalculSoldeApres returns early while the before balance is empty.
            CalculSoldeAvant()
            CalculSoldeApres()
        End If

        'In case où la cellule Credit est la première à être active
        If _TypeEncaissement = [Global].Journal.TypeEncaiss.ElèveIdentifié Then
            ' Adds a second row for another host, then returns activation to row 0.
            grdSaisieEncaiss.Bands(0).AddNew()
            grdSaisieEncaiss.Rows(0).Activated = True
            grdSaisieEncaiss.CellFocus(0, "Journal_Mnt_Credit")
            cmdAjouterHote.Visible = True
        End If

        If _TypeEncaissement = [Global].Journal.TypeEncaiss.ELRETRA Then
            'In case où la cellule Credit est la première à être active

            If grdSaisieEncaiss.Rows.VisibleRowCount > 0 Then
                grdSaisieEncaiss.Rows.GetRowAtVisibleIndex(0).Activated = True
                grdSaisieEncaiss.CellFocus(grdSaisieEncaiss.Rows.GetRowAtVisibleIndex(0).Index, "Journal_Mnt_Credit")

            End If
            cmdAjouterHote.Visible = True
        End If


        If iMoyenPaiement > 0 Then
            'Alimente les infos du PAIEMENT
            cboMoyPaiement.Value = iMoyenPaiement
        End If

        ' Kept for InsertEtabPayeur, which offers it as the default bank code.
        sCodeBanque = CodeBanque

        If sCodeBanque.Length > 0 Then
            SelectEtabPayeur(sCodeBanque)

        End If

        If sNumCheque.Length > 0 Then
            ' A cheque number implies the clearing place "France".
            SelectLieuCompensation("France")
        End If


        If iMoyenPaiement > 0 Then
            'Alimente les infos du PAIEMENT
            cboMoyPaiement.Value = iMoyenPaiement

        End If

        If ConfigTS.Value("bVisuCalculatriceRepasEncaisser", False) Then
            ' Permet de cacher ou afichit la liste dans la cellule de l'article à vendre
            Call AfficherControlCacheDerriereListeDeroulanteCelluleActive()
        End If

        Cursor.Current = Curseur(Curseurs.Normal)

    End Sub

    ''' <summary>
    ''' Initialise le formulaire pour la modification d'encaissement
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Sub ModifierEncaissement()

        Cursor.Current = Curseur(Curseurs.Attente)

        cmdAjouterHote.Visible = False

        ' False keeps the existing date value and only resets the limits.
        InitDate(False)

        ' Cleared so a new paying establishment is not proposed the bank code of a previous entry.
        sCodeBanque = ""

        ModeEdit = ControlsLook.ModeEdit.Modification

        If Me._TypeEncaissement = [Global].Journal.TypeEncaiss.ELRETRA Then
            ' Only ELRETRA rebuilds the grid. Other types append a row to the rows already shown.
            InitGridSaisieEncaiss()
            AjouteHoteCreances(_HoteId, True)
            'Afficher la ligne du solde avant
            grdSaisieEncaiss.Bands(0).Columns("Journal_Solde_Avant").Hidden = False
            'Rétablir les montants déjà encaissés
            RetablirMontantDejaEncaisse(_JournalPiece)
        Else
            'Mettre une ligne 0 vide dans le grid
            grdSaisieEncaiss.Bands(0).AddNew()
            ' The last row is the one just added.
            grdSaisieEncaiss.Rows(grdSaisieEncaiss.Rows.Count - 1).Cells("Journal_Solde_Avant").Value = CStr(0.ToString("0.00"))
            grdSaisieEncaiss.CellFocus(grdSaisieEncaiss.Rows(0).Index, "Journal_Mnt_Credit")
        End If

        Cursor.Current = Curseur(Curseurs.Normal)

    End Sub


    ''' <summary>
    ''' Procedure permettant l'annulation de créditation
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Sub AnnulerEncaissement()

        ' The list is reloaded before the total is recomputed from it.
        SelectEncaiss()
        CalculTotal()

        'Initialisation pour le dernier encaissement
        _JournalId = -1
        _JournalPiece = -1

        'Est invisible car on vient de quitter l'ecran de saisie
        pnlLastEncaiss.Visible = False 'Fait disparaitre la bande de dernier encaissement
        cmdLastEncaiss.Enabled = False

        cmdAjouterHote.Visible = False
        chkToutesLesCreances.Visible = False

        'Retour au Mode navigation
        CType(Me.ParentForm, VELRELIA.Forms.FormTS).ModeSaisie = False
        ModeEdit = ControlsLook.ModeEdit.Affichage

        bEncaissementPartage = False
        sCodeBanque = ""


    End Sub

#End Region


End Class
