Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors

Partial Public Class frmEncaiss
    Inherits VELRELIA.Forms.FormTS

#Region "Imprimer le ticket"

    ''' <summary>
    ''' Expects a selected row in grdEncaissSimple and an Etab row for the host's establishment. If
    ''' either is missing, Rows(0) throws and the outer Catch reports it.
    ''' </summary>
    Private Sub ImprimeTicket(ByVal numTicket As Integer)
        Try
            'Récupérer le port et le type de l'imprimante
            Dim iImpPortCom As Integer = VELRELIA.Global.Variables.ConfigTS.Value("iImprimanteCOM", CInt(1))
            Dim iImpType As Integer = VELRELIA.Global.Variables.ConfigTS.Value("iImprimanteType", CInt(1))
            Dim bEtat As Boolean
            'Initialiser la config
            VELRELIA.Global.Variables.ConfigEVROTEC.Value("bKSKLecteurRS232") = True
            VELRELIA.Global.Variables.ConfigEVROTEC.Value("iKSKImpPortCom") = iImpPortCom
            VELRELIA.Global.Variables.ConfigEVROTEC.Value("iKSKImpModel") = iImpType
            Dim strNumPiece As String = ""
            Dim strNomCheque As String
            'Initialisation des valeurs du journal
            Dim tabValeur As Hashtable = Nothing
            Dim tsTicket As New VELRELIA.Global.Kiosk.TicketRemplace(_Hote_Id)

            'Récupération des informations de la clinqiue.
            Dim strSQL, strInfosEtab As String
            bEtat = False
            tabValeur = New Hashtable
            Dim ds As New DataSet

            'Récupération des infos etab
            strSQL = " SELECT Etab_Nom, EtabInfos_Adr1, EtabInfos_Adr2, EtabInfos_cp, EtabInfos_Ville "
            strSQL &= " FROM TSF_Etab "
            strSQL &= " INNER JOIN TSF_EtabInfos ON TSF_Etab.EtabInfos_Id = TSF_EtabInfos.EtabInfos_Id"
            strSQL &= " WHERE Etab_Id = " & Me.IdentiteHote.Etab_Id

            If Not VELRELIA.Global.Variables.BDD.ExecuteSelect(strSQL, "Etab", ds) Then
                MessageBox.Show(VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, _
                 MessageBoxIcon.Error)
                Exit Sub
            End If
            strInfosEtab = ds.Tables(0).Rows(0).Item("Etab_Nom") & vbCrLf
            ' The line break is added only when the address line is non-blank, so an empty Adr2
            ' leaves no empty line on the ticket.
            strInfosEtab &= ds.Tables(0).Rows(0).Item("EtabInfos_Adr1") & IIf(ds.Tables(0).Rows(0).Item("EtabInfos_Adr1").ToString.Trim = "", "", vbCrLf)
            strInfosEtab &= ds.Tables(0).Rows(0).Item("EtabInfos_Adr2") & IIf(ds.Tables(0).Rows(0).Item("EtabInfos_Adr2").ToString.Trim = "", "", vbCrLf)
            strInfosEtab &= ds.Tables(0).Rows(0).Item("EtabInfos_cp") & " "
            ' Ligne Etab_Ville et un retour à la ligne pour TP-586M à cause du bug qui coupe le dernier caractère d'une ligne
            strInfosEtab &= ds.Tables(0).Rows(0).Item("EtabInfos_Ville") & vbCrLf & vbCrLf
            ' Separator line: 5 spaces, then 15 dashes.
            strInfosEtab &= StrDup(5, " ")
            strInfosEtab &= StrDup(15, "-") & vbCrLf & vbCrLf
            strInfosEtab &= "Reçu N°" & numTicket.ToString
            strInfosEtab &= " pour l'encaissement" & vbCrLf
            strInfosEtab &= "du " & Me.grdEncaissSimple.Selected.Rows(0).Cells("Journal_Date_Heure_Action").Value
            tabValeur.Add(VELRELIA.DriverPIC.frmTransPIC.ChampsUtilsTicket.strTexte1, strInfosEtab)
            tabValeur.Add(VELRELIA.DriverPIC.frmTransPIC.ChampsUtilsTicket.strEleNom, Me.IdentiteHote.Hote_EleNom)
            tabValeur.Add(VELRELIA.DriverPIC.frmTransPIC.ChampsUtilsTicket.strElePre, Me.IdentiteHote.Hote_ElePre)
            tabValeur.Add(VELRELIA.DriverPIC.frmTransPIC.ChampsUtilsTicket.uiMontant, Me.grdEncaissSimple.Selected.Rows(0).Cells("Journal_Mnt_Debit").Value)
            Dim detail As VELRELIA.Global.Journal.DetailEncaiss = New VELRELIA.Global.Journal.DetailEncaiss
            detail.Etab_Payeur = ""
            detail.Lieu_Compens = ""
            detail.Num_Cheque = Me.grdEncaissSimple.Selected.Rows(0).Cells("JournalEncaiss_Num_Chq").Value
            detail.Nom_Tireur = Me.grdEncaissSimple.Selected.Rows(0).Cells("JournalEncaiss_Tireur").Value
            detail.Detail_Vente = ""
            detail.Date_Heure = Me.grdEncaissSimple.Selected.Rows(0).Cells("Journal_Date_Heure_Action").Value
            strNomCheque = grdEncaissSimple.Selected.Rows(0).Cells("Compte_Lib").Value
            Try
                ' With no "-" in the label IndexOf returns -1, Substring throws and the empty
                ' Catch keeps the whole label. Example: "Chèque - 5112" becomes "Chèque "
                ' (trailing space kept), then "chèque " after ToLower.
                strNomCheque = strNomCheque.Substring(0, strNomCheque.IndexOf("-"))
            Catch
            End Try
            detail.MoyPaiement_Lib = strNomCheque.ToLower()
            tabValeur.Add(VELRELIA.DriverPIC.frmTransPIC.ChampsUtilsTicket.objEncaiss, detail)
            ' Plural currency label: the label for the current symbol with "s" appended.
            tabValeur.Add(VELRELIA.DriverPIC.frmTransPIC.ChampsUtilsTicket.strLibEuro, _
             VELRELIA.Conversion.Convert.GetLibMonnaie(VELRELIA.Environnement.Environnement.GetCurrencySymbol()) & "s")

            Dim frmPic As New VELRELIA.DriverPIC.frmTransPIC(0, VELRELIA.Global.Appli.interme)
            frmPic.ImprimerTicketRecu(0, tabValeur)
            frmPic.FermerPortRS232()

        Catch ex As Exception
            ' Every failure ends here as a message, and nothing is printed.
            MessageBox.Show(ex.Message, Application.ProductName)
        End Try

    End Sub

#End Region

#Region "Modifier de certains chèques implique la suppression du lien"

    ''' <summary>
    ''' Checks run in a fixed order: Be_Id, then Fqe_Id, then Bfm_Id. The first non-null one shows
    ''' its message and blocks. A row with none of them, or with another Compte_Id and Appli_Id
    ''' pair, is modifiable.
    ''' </summary>
    Private Function IsModifiableEncaiss(ByVal row As Infragistics.Win.UltraWinGrid.UltraGridRow) As Boolean
        If Not IsDBNull(row.Cells("Be_Id").Value) Then
            ' Si c'est un encaissement de solde de prélèvement => on ne peut pas modifier
            MessageBox.Show(CStr(rmMessage.GetObject(Me.Name & ".MsgBoxNonModifBe")), Application.ProductName, MessageBoxButtons.OK)
            Return False
        ElseIf Not IsDBNull(row.Cells("Fqe_Id").Value) Then
            ' Si c'est un encaissement de facturation en débit différé => on ne peut pas modifier
            MessageBox.Show(CStr(rmMessage.GetObject(Me.Name & ".MsgBoxNonModifFqe")), Application.ProductName, MessageBoxButtons.OK)
            Return False
        ElseIf Not IsDBNull(row.Cells("Bfm_Id").Value) Then
            ' Si c'est un encaissement de versement en facturation provisoire => on ne peut pas modifier
            MessageBox.Show(CStr(rmMessage.GetObject(Me.Name & ".MsgBoxNonModifBfm")), Application.ProductName, MessageBoxButtons.OK)
            Return False
        ElseIf Not IsDBNull(row.Cells("Appli_Id").Value) Then
            ' Cas du Kiosk - Si c'est un encaissement Bornes - CB => on ne peut pas modifier
            If row.Cells("Compte_Id").Value = 3 AndAlso CInt(row.Cells("Appli_Id").Value) = 20 Then
                ' For these two account and application pairs, the edit goes ahead only if the
                ' user picks Retry and IsHyperOk also returns True. Cancel returns False without
                ' calling IsHyperOk.
                Return (MessageBox.Show(CStr(rmMessage.GetObject(Me.Name & ".MsgBoxNonModifCBKiosk")), Application.ProductName, MessageBoxButtons.RetryCancel, MessageBoxIcon.Asterisk) = DialogResult.Retry AndAlso VELRELIA.Passe.Hyper.IsHyperOk())
            ElseIf row.Cells("Compte_Id").Value = -2 AndAlso CInt(row.Cells("Appli_Id").Value) = 33 Then
                Return (MessageBox.Show(CStr(rmMessage.GetObject(Me.Name & ".MsgBoxNonModifCBEspaceNum")), Application.ProductName, MessageBoxButtons.RetryCancel, MessageBoxIcon.Asterisk) = DialogResult.Retry AndAlso VELRELIA.Passe.Hyper.IsHyperOk())
            End If
        End If
        Return True
    End Function

#End Region

#Region "Repassage Mandat : Vérification pour le re-encaissement en RUM"

    ''' <summary>
    ''' Returns True only when the piece is a direct-debit request, the host has no other such
    ''' piece, and the host has a RUM that matches its previous one. A failed query shows the error
    ''' and returns False.
    ''' </summary>
    Private Function IsRepassageMandatFRSTRequis(ByVal iJournalPiece As Integer) As Boolean
        ' Requête pour savoir quelle est la pièce de destination du rejet et son libellé
        Dim ds As New DataSet
        Dim strSQL As String = "  SELECT Journal_Acte "
        strSQL &= " FROM TSC_Journal "
        strSQL &= " WHERE Journal_Piece = " & iJournalPiece
        If Not VELRELIA.Global.Variables.BDD.ExecuteSelect(strSQL, "Impaye", ds) Then
            MessageBox.Show(VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' Si la pièce n'est pas une demande de prélèvement, il n'y a pas de repassage
        If ds.Tables("Impaye").Rows(0).Item("Journal_Acte") <> VELRELIA.Global.Acte.TS_DemandePrelevEcheance Then
            ' Only the act of the first journal line of the piece decides. An empty result makes
            ' Rows(0) throw, so the piece must exist in TSC_Journal.
            Return False
        End If
        ' Récupérer les pièces SEPA ayant le même compte 
        strSQL = "  SELECT DISTINCT Journal_Piece "
        strSQL &= " FROM TSC_Journal "
        ' The current piece is excluded, so the count below covers only the host's other
        ' direct-debit pieces.
        strSQL &= " WHERE Journal_Piece <> " & iJournalPiece
        strSQL &= "   AND Journal_Acte = " & VELRELIA.Global.Acte.TS_DemandePrelevEcheance
        strSQL &= "   AND Hote_Id = " & _Hote_Id
        ' The same DataSet is reused under a new table name, so "Impaye" and "AutresPrelevements"
        ' sit side by side.
        If Not VELRELIA.Global.Variables.BDD.ExecuteSelect(strSQL, "AutresPrelevements", ds) Then
            MessageBox.Show(VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        ' Il y'a d'autres prélèvements SEPA donc pas besoin de repasser en RUM
        If ds.Tables("AutresPrelevements").Rows.Count > 0 Then
            Return False
        End If
        ' Il n'y a plus que cette pièce de rejet sur ce compte => il faut repasser en FRST
        ' si le RUM n'est pas modifié
        Return (VELRELIA.Global.Sepa.HasRum(_Hote_Id) AndAlso Not VELRELIA.Global.Sepa.IsRumDifferenteDePreviousRum(_Hote_Id))
    End Function

#End Region

#Region "Recupère le dernier compte"

    ''' <summary>
    ''' Returns 0 for a new host (Hote_Id -1), an empty grid, a failed query or a piece with no
    ''' other line. Otherwise returns the Compte_Id of another line of the same piece.
    ''' </summary>
    Private Function GetLastCompte() As Integer
        ' Si c'est un nouvelle client alors il n'y a aucun compte
        If IdentiteHote.Hote_Id = -1 Then
            Return 0
        End If

        ' S'il n'y a pas de pièces alors aucun compte
        If grdEncaissSimple.Rows.Count = 0 Then
            Return 0
        End If

        ' Requête pour avoir le dernier compte
        Dim ds As DataSet
        Dim strSQL As String
        ' With no selection, the last row in the grid's current order is used instead.
        If grdEncaissSimple.Selected.Rows.Count = 0 Then
            strSQL = "SELECT Compte_Id "
            strSQL &= "FROM TSC_Journal "
            strSQL &= "WHERE Journal_Piece = " & grdEncaissSimple.Rows(grdEncaissSimple.Rows.Count - 1).Cells("Journal_Piece").Value & " "
            ' Excluding the row's own Journal_Id leaves the other side of the piece. With several
            ' such lines there is no ORDER BY, so which one comes first is not fixed.
            strSQL &= vbTab & "AND Journal_Id <> " & grdEncaissSimple.Rows(grdEncaissSimple.Rows.Count - 1).Cells("Journal_Id").Value & " "
        Else
            strSQL = "SELECT Compte_Id "
            strSQL &= "FROM TSC_Journal "
            strSQL &= "WHERE Journal_Piece = " & grdEncaissSimple.Selected.Rows(0).Cells("Journal_Piece").Value & " "
            strSQL &= vbTab & "AND Journal_Id <> " & grdEncaissSimple.Selected.Rows(0).Cells("Journal_Id").Value & " "
        End If

        ds = New DataSet
        If Not VELRELIA.Global.Variables.BDD.ExecuteSelect(strSQL, "Encaiss", ds) Then
            MessageBox.Show(VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, _
             MessageBoxIcon.Error)
            Return 0
        End If

        ' S'il n'y a pas de pièces alors aucun compte
        If ds.Tables(0).Rows.Count = 0 Then
            Return 0
        End If

        ' Dernier compte trouvé
        Return ds.Tables(0).Rows(0).Item("Compte_Id")

    End Function

#End Region

#Region "Imprimer le recu dans le journal des encaissements"

    ''' <summary>
    ''' Needs a selected row in grdEncaissSimple. Its Journal_Id and Journal_Piece select the data
    ''' for report 20041.
    ''' </summary>
    Private Sub EncaissImpression(ByVal numTicket As Object)
        ' Initialiser le chemin des états
        Dim strRepEdition As String = VELRELIA.Global.Variables.EditionDir & "\"

        ' On récupère le nom du modèle et les données
        Dim dsEtat As DataSet = Nothing
        Dim idEtat As Integer = 20041
        dsEtat = VELRELIA.Global.Journal.EditionReçuEncaissement(CInt(Me.grdEncaissSimple.Selected.Rows(0).Cells("Journal_Id").Value), _
            CInt(Me.grdEncaissSimple.Selected.Rows(0).Cells("Journal_Piece").Value), IdentiteHote.Hote_Id, Me._TypeEncaissement)
        Dim fichier As New VELRELIA.IO.FileRW(strRepEdition & "\" & idEtat & ".rtf")
        Dim tabValeur As New Hashtable
        tabValeur.Add("Content_Rtf", fichier.ReadText)

        ' On rajoute le numéro de
        ' piece si necessaire
        If numTicket = 0 Then
            tabValeur.Add("iNumPiece", 0)
        Else
            tabValeur.Add("iNumPiece", numTicket)
        End If

        ' A cancellation is honoured only up to here. After StopAnnulation below, the report runs
        ' to the end.
        If TraitementAnnule Then
            Exit Sub
        End If

        ' Chemin final du fichier de données
        strRepEdition &= idEtat.ToString & ".xml"

        ' StopTraitement runs before the message box so processing is ended before the user is
        ' prompted.
        If dsEtat Is Nothing OrElse dsEtat.Tables(0).Rows.Count = 0 Then
            StopTraitement()
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Try
            ' On ferme l'annulation
            StopAnnulation()

            ' On supprime le fichier xml s'il existe déjà
            If System.IO.File.Exists(strRepEdition) Then
                ' Removes the file left by a previous print before it is written again.
                System.IO.File.Delete(strRepEdition)
            End If
            ' On écrit le xml
            dsEtat.WriteXml(strRepEdition, XmlWriteMode.WriteSchema)

            Dim frmCrystal As New VELRELIA.Crystal.frmCrystal

            frmCrystal.PrintEtat(idEtat, 1, "", tabValeur)
            StopTraitement()

            ' Processing is stopped before this modal call, which blocks until the viewer is
            ' closed.
            frmCrystal.ShowDialog()
            frmCrystal.Dispose()

        Catch ex As Exception
            StopTraitement()
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

#End Region

#Region "Préparer le bouton Gestion des impayés"
    ''' <summary>
    ''' The button offers "Enlever" only for a row with an Impaye_Id and no Impaye_Acquitte. Every
    ''' other case, including no selection, shows "Marquer".
    ''' </summary>
    Private Sub PreparerBoutonGestionImpaye()
        ' Plain And evaluates both sides. With no selection the button is also disabled.
        If Me.grdEncaissSimple.Selected.Rows.Count <> 0 And IsNumeric(IdentiteHote.Hote_Id) Then

            If IsDBNull(Me.grdEncaissSimple.Selected.Rows(0).Cells("Impaye_Id").Value) Then
                Me.cmdGestionImpaye.Text = "Marquer" & vbCrLf & "Impayé"
            Else
                If IsDBNull(Me.grdEncaissSimple.Selected.Rows(0).Cells("Impaye_Acquitte").Value) Then
                    Me.cmdGestionImpaye.Text = "Enlever" & vbCrLf & "Impayé"
                Else
                    Me.cmdGestionImpaye.Text = "Marquer" & vbCrLf & "Impayé"
                End If
            End If

            ' The button is enabled exactly when the print button is.
            cmdGestionImpaye.Enabled = cmdImprimer.Enabled

        Else
            cmdGestionImpaye.Text = "Marquer" & vbCrLf & "Impayé"
            cmdGestionImpaye.Enabled = False
        End If

    End Sub
#End Region

#Region "Historique des Encaissements"

    ''' <summary>
    ''' Sets up every filter of the history tab. ELRETRA receipts get their own account query and filter
    ''' file.
    ''' </summary>
    Private Sub ChargeTabHisto()

        ' Boutons Ajouter et modifier encaissement
        BoutonsEncaissHisto.AccesBoutons(VELRELIA.Global.Droit.AffENCA)

        ' Initialisation des composants
        Me.tsPeriode.InitPeriode(VELRELIA.ControlsLook.TS_Periode.InitDate.Mois)

        ' .Date drops the time part, so the end date is at midnight.
        Me.tsPeriode.DateFin = Me.tsPeriode.DateFin.Date

        If Me._TypeEncaissement = VELRELIA.Global.Journal.TypeEncaiss.FactureELRETRA Then
            Me.filterHote.Appli = VELRELIA.Global.Appli.elretra
        End If

        ' ELRETRA filters are read under "\ELRETRA". The others are read from the filter directory root.
        Me.filterHote.Fichier = VELRELIA.Global.Variables.FilterDir & IIf(Me._TypeEncaissement = VELRELIA.Global.Journal.TypeEncaiss.FactureELRETRA, "\ELRETRA", "\") & VELRELIA.Edition.TS_Compta.TSC_2004

        ' Must run before the ELRETRA query below, which reads cboEtabEncaissHisto.Value. A value of 0
        ' means all the user's authorised establishments.
        Me.cboEtabEncaissHisto.InitTous()

        ' Compte => De type Encaissement PAIEMENT
        Me.grdModePaiement.Charger(VELRELIA.ControlsLook.TS_SelectGrid.TypeGrille.grpCompteEncaissPaiement)

        Dim strListElecom As String

        If Me._TypeEncaissement = VELRELIA.Global.Journal.TypeEncaiss.FactureELRETRA Then
            Dim strSQLDRCModePaiement As String = "  SELECT DISTINCT TSC_Compte.Compte_Id AS Id, "
            ' Lib joins label and account number with " - ". For example, "X" and "411" give "X -
            ' 411".
            strSQLDRCModePaiement &= "   (TSC_Compte.Compte_Lib || ' - ' || TSC_Compte.Compte_Cpt_Affect) AS Lib "
            strSQLDRCModePaiement &= " FROM TSC_Compte "
            strSQLDRCModePaiement &= "   INNER JOIN ELRETRA_EtabConfig ON ( "
            strSQLDRCModePaiement &= "                                   ELRETRA_EtabConfig.EtabConfig_CompteCreance = TSC_Compte.Compte_Id "
            strSQLDRCModePaiement &= "                                   OR "
            strSQLDRCModePaiement &= "                                   ELRETRA_EtabConfig.EtabConfig_CompteCreancePassee = TSC_Compte.Compte_Id "
            strSQLDRCModePaiement &= "                                   OR "
            strSQLDRCModePaiement &= "                                   ELRETRA_EtabConfig.EtabConfig_CompteContentieux = TSC_Compte.Compte_Id "
            strSQLDRCModePaiement &= "                                   OR "
            strSQLDRCModePaiement &= "                                   TSC_Compte.Compte_Id = (SELECT TA.Compte_Id FROM ELRETRA_TypeAvance AS TA WHERE TA.TypeAvance_Id = ELRETRA_EtabConfig.EtabConfig_TypeAvanceRappelEncaiss) "
            strSQLDRCModePaiement &= "                                ) "
            ' Only accounts whose number starts with 4 are listed.
            strSQLDRCModePaiement &= " WHERE Compte_Cpt_Affect LIKE '4%' "
            strSQLDRCModePaiement &= "   AND TSC_Compte.Appli_Id = " & VELRELIA.Global.Appli.elretra
            If Me.cboEtabEncaissHisto.Value <> 0 Then
                strSQLDRCModePaiement &= " AND ELRETRA_EtabConfig.Etab_Id = " & cboEtabEncaissHisto.Value
            Else
                strSQLDRCModePaiement &= " AND ELRETRA_EtabConfig.Etab_Id IN (" & VELRELIA.Global.Autorisation.GetListEtab() & ") "
            End If
            ' The account must also be linked to the same establishment, or to one of the
            ' authorised ones.
            strSQLDRCModePaiement &= "   AND EXISTS (SELECT TSC_CompteEtab.Etab_Id "
            strSQLDRCModePaiement &= "               FROM TSC_CompteEtab "
            strSQLDRCModePaiement &= "               WHERE TSC_CompteEtab.Compte_Id = TSC_Compte.Compte_Id "
            If Me.cboEtabEncaissHisto.Value <> 0 Then
                strSQLDRCModePaiement &= "               AND TSC_CompteEtab.Etab_Id = " & cboEtabEncaissHisto.Value
            Else
                strSQLDRCModePaiement &= "               AND TSC_CompteEtab.Etab_Id IN (" & VELRELIA.Global.Autorisation.GetListEtab() & ") "
            End If
            strSQLDRCModePaiement &= "           ) "
            strSQLDRCModePaiement &= " ORDER BY Lib "
            ' TextGrid is cleared before loading from the custom query.
            Me.grdCompte.TextGrid = String.Empty
            Me.grdCompte.Charger(strSQLDRCModePaiement, Me.Name, rmLibelle)
        Else
            'Afficher avec l'ancienne version pour les autres encaissements
            Me.grdCompte.Charger(VELRELIA.ControlsLook.TS_SelectGrid.TypeGrille.grpCompteEncaissCompte)
        End If

        ' Liste des provenances
        SelectListeProvenance()

        ' Carte Jetable
        Me.chkCJ.Visible = (VELRELIA.Global.Variables.ListParametre("UseCarteJetable").Parametre_Valeur AndAlso _
            Me._TypeEncaissement <> VELRELIA.Global.Journal.TypeEncaiss.FactureELRETRA)

        ' Charger liste des imprimantes
        Me.cboImprimanteHisto.Charger()

        ' Tri
        Dim rmTri As New System.Resources.ResourceManager("VELRELIA.Ressources.Tri", GetType(VELRELIA.Ressources.Ressources).Assembly)
        ' Only the two date orders are offered. Ascending is the default.
        Dim VLTri As New Infragistics.Win.ValueList
        VLTri.ValueListItems.Add(VELRELIA.Global.Tri.TR_DateACROISSANT, rmTri.GetString(CInt(VELRELIA.Global.Tri.TR_DateACROISSANT)))
        VLTri.ValueListItems.Add(VELRELIA.Global.Tri.TR_DateDECROISSANT, rmTri.GetString(CInt(VELRELIA.Global.Tri.TR_DateDECROISSANT)))
        Me.triHistoEncaiss.ValueList = VLTri
        Me.triHistoEncaiss.DataValue = VELRELIA.Global.Tri.TR_DateACROISSANT

        'Selection eleCom
        strListElecom = VELRELIA.Global.Autorisation.GetListElecom(True)
        ' A non-empty list clears the current selection and passes the list to ValeurDisabled. An
        ' empty list leaves selEleCom unchanged.
        If (strListElecom <> "") Then
            selEleCom.Valeur = ""
            selEleCom.ValeurDisabled = strListElecom
        End If

    End Sub

#End Region

#Region "Récupérer la liste de provenance des paiements"

    ''' <summary>
    ''' Builds a WHERE fragment from the ticked rows. Example: one ticked row with a null Appli_Id
    ''' and one with Appli_Id 5 and Borne 1 give " AND ( (TSC_JournalEncaiss.Appli_Id IS NULL) OR
    ''' (TSC_JournalEncaiss.Appli_Id = 5 AND JournalEncaiss_Borne = 1))".
    ''' </summary>
    Private Function GetProvenance() As String
        ' Par défaut il n'y a aucune provenance sélectionnée
        Dim strProvenance As String = ""

        ' On parcours toutes les lignes de provenance pour récuperer les provenances séléctionnées
        For Each row As UltraGridRow In Me.grdProvenance.Rows
            ' Si on est sur une ligne séléctionnée (B_Select = True)
            If row.Cells("B_SELECT").Value Then
                ' Si on a déjá une provenance séléctionnée
                If strProvenance <> "" Then
                    ' On rajoute le OR dans la requête
                    strProvenance &= " OR "
                End If
                ' On rajoute ensuite une provenance dans la requête
                If IsDBNull(row.Cells("Appli_Id").Value) Then
                    ' Pour les espèces, car ils n'ont pas d'application
                    strProvenance &= " (TSC_JournalEncaiss.Appli_Id IS NULL"
                Else
                    ' The cell texts are pasted into the SQL as they are. The Borne condition is
                    ' added only when that cell is non-empty.
                    strProvenance &= " (TSC_JournalEncaiss.Appli_Id = " & row.Cells("Appli_Id").Text
                    If Not String.IsNullOrEmpty(row.Cells("Borne").Text) Then
                        strProvenance &= " AND JournalEncaiss_Borne = " & row.Cells("Borne").Text
                    End If
                End If
                strProvenance &= ")"
            End If
        Next

        ' With nothing ticked the fragment stays empty, so no provenance filter is applied.
        If strProvenance <> "" Then
            strProvenance = " AND (" & strProvenance & ")"
        End If

        Return strProvenance
    End Function

#End Region

#Region "Lancer la recherche en base pour l'affichage de l'historique des Encaissements"

    ''' <summary>
    ''' Printing stays disabled until the history is loaded again.
    ''' </summary>
    Private Sub InitGridEncaissHisto()
        Me.grdEncaissHisto.Clear()
        cmdImprimerHisto.Enabled = False
    End Sub

    ''' <summary>
    ''' Any value other than "ParCredit", including no value, selects the debit view.
    ''' </summary>
    Private Sub SelectEncaissHisto()
        If Me.optHistoAffichage.Value = "ParCredit" Then
            SelectEncaissHistoParCredit()
        Else
            SelectEncaissHistoParDebit()
        End If
    End Sub
#End Region

End Class
